' Keyboard, focus and validation handlers for the release entry form's text boxes: the invoice
' number (Text5), its date (Text6), the remarks box (Text37), the rate basis (Text3) and the
' numeric fields Text23, Text43 and Text51. A focused box turns lime and goes back to white when
' focus leaves it. An invoice number must pass a reservation check for this computer and window
' handle and then be saved. After that, ReleaseClear followed by ReleaseEditRead reloads the
' record into the form. Each Validating handler accepts the value at once when isFormClosing is
' set, so a bad entry cannot block closing. Every handler runs under On Error Resume Next, so a
' failing call is skipped and the handler goes on.
Option Strict Off
Option Explicit On
Imports PMSWNET.SK_G_Mod_Globalfunction
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports PMSWNET.SK_ModGlobalRefFromDAO_II
Imports PMSWNET.Sk_ModFunctionRefFromDao_II
Imports PMSWNET.Sk_ModGlobalForDAO
Imports PMSWNET.SK_ModFnRefFromDao
Imports PMSWNET.SK_Global_FunctionForDAO
Imports PMSWNET.SK_ModFunctionForDAO
Imports PMSWNET.SK_G_ModFnforDao
Imports Microsoft.Office.Interop.Access.Dao
Imports ADODB
Partial Class Form3109
    Inherits System.Windows.Forms.Form
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Counts Enter presses in a row inside Text37 while multiline remarks are on. Entering the box
    ''' and typing any other character set it back to zero.
    ''' </summary>
    Dim KCount As Integer
    ''' <summary>
    ''' Handed to ReleaseEditRead each time the record for the current invoice number is reloaded.
    ''' </summary>
    Dim pmsFrmOtherInforelease As JK_FrmSaleOtherInfo   '[03-Mar-2012]
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Swapped in for MSHFlexGrid2 when Text43 gets focus in modify mode. Escape in Text5
    ''' highlights and focuses this grid's first row below the header.
    ''' </summary>
    Public WithEvents ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        ' Keys.Next is the Page Down key; Text43 treats it the same way and runs Command1_Click.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Command1_Click(eventSender, System.EventArgs.Empty)
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        Dim ep As Object
        ' An unshifted D asks SKP_ReturnCpack for a value based on the product date and writes it
        ' into Text51. Text23_KeyPress drops the D character, so the letter never lands in Text23.
        If eventArgs.Shift = 0 And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Dim prddate As Object
            ' The product date is kept in TextPrd's AccessibleDescription; Val returns 0 when that
            ' text is not numeric.
            prddate = Val(TextPrd.AccessibleDescription)
            ep = PmsUtl.SKP_ReturnCpack(prddate, Text23, Text51.Text, Nothing, Nothing, "SALE")
            Text51.Text = ep
        End If
        ' M with any modifier opens the multi-unit panel. Text23 and Text78 are passed as the
        ' input and the related field, and the control names are passed as strings.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim pmsMulUC As New pmsClsMultiUnit_UC
            ' CInt and CLng raise an error on non-numeric text; with Resume Next the failing call
            ' is skipped and no panel appears.
            pmsMulUC.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(TextPrd.AccessibleDescription), Text13.Text, dtMUnitRelease, False, lblRelease.Text, Text19.Name, Text8.Name, Text23.Name, "Q", Text78)
        End If
        ep = Nothing
    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        ' Replacing the character with Chr(0) discards it before KeyF and KeyValidate filter what
        ' is left.
        If Asc(eventArgs.KeyChar) = Asc("D") Or Asc(eventArgs.KeyChar) = Asc("d") Then eventArgs.KeyChar = Chr(0)
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If isFormClosing Then eventArgs.Cancel = False : Exit Sub ''Fix For TFS Issue : 22997

        ' Empty or blank text is accepted. Only non-empty text that is not numeric cancels, which
        ' keeps focus in Text23.
        If IsNumeric(Text23.Text) = False Then
            If Text23.Text.Trim.Length > 0 Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If isFormClosing Then eventArgs.Cancel = False : Exit Sub ''Fix For TFS Issue : 22997

        ' Exactly seven rate names are accepted, compared case-sensitively after trimming. For
        ' example "SaleRate" passes and "salerate" is rejected. Calling Trim on the literals
        ' changes nothing.
        If Text3.Text.Trim = "PurchaseRate".Trim Then
            Cancel = False
        ElseIf Text3.Text.Trim = "NetRate".Trim Then
            Cancel = False
        ElseIf Text3.Text.Trim = "TradeRate".Trim Then
            Cancel = False
        ElseIf Text3.Text.Trim = "SaleRate".Trim Then
            Cancel = False
        ElseIf Text3.Text.Trim = "MSRRate".Trim Then
            Cancel = False
        ElseIf Text3.Text.Trim = "InstRate".Trim Then
            Cancel = False
        ElseIf Text3.Text.Trim = "MRP".Trim Then
            Cancel = False
        Else
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text37))
        ' Text5 and Text6 regain their tab stops here, and TextPrd gets its own background colour
        ' while the remarks box is active.
        Text37.BackColor = System.Drawing.Color.Lime
        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Text5.BackColor = System.Drawing.Color.White
        Text5.TabStop = True
        Text6.TabStop = True
        ' In multiline remarks mode MaxLength 0 removes the length limit, the caret goes to the
        ' start and the Enter counter is reset. Otherwise input is capped at 80 characters with
        ' the caret at the end.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.MaxLength = 0
            KCount = 0
            Text37.SelectionStart = 0
        Else
            Text37.MaxLength = 80
            Text37.SelectionStart = Text37.Text.Length
        End If
    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        ' In multiline mode the Keyb handling and the lookup keys are skipped, so keys reach the
        ' box unchanged.
        If RkCheckRemarksMultiline() = 1 Then Exit Sub

        DateFormatDll.Module1.Keyb(eventArgs)
        ' These F2, Insert and Ctrl+D combinations hand the key to GetNMaster with this form and
        ' Text37 as the target.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = 0) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = 2) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = 4) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And eventArgs.Shift = 0) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = 2) Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
        End If
        ' Shift+F2 fills the box from SK_GetNarration_PMS, using the release table's remarks field
        ' and the length of the current selection.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then SK_GetNarration_PMS("release", "remarks", Text37, Len(Text37.SelectedText), 0)
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        ' Lower-case letters become upper case by subtracting 32; for example "a" (97) becomes "A"
        ' (65).
        If (Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z")) Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If

        ' Apostrophes (code 39) are dropped from the remarks.
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        Dim I As Integer
        If RkCheckRemarksMultiline() = 1 Then
            ' In multiline mode any character other than Enter (13) resets the counter.
            ' Consecutive Enters count up, and the third one is turned into a backspace and moves
            ' focus to Text3.
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            ElseIf Asc(eventArgs.KeyChar) = 13 Then
                KCount = KCount + 1
                If KCount = 3 Then
                    ' Each pass assigns the same value, so the key that arrives is a single
                    ' backspace.
                    For I = 10 To 1 Step -1
                        eventArgs.KeyChar = Chr(8)
                    Next
                    Text3.Focus()
                End If
            End If
        Else
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        I = 0
    End Sub
    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
        ' Multiline remarks keep their text as typed and only the caret is reset. Single-line
        ' remarks lose leading and trailing spaces.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.SelectionStart = 0
        Else
            Text37.Text = Text37.Text.Trim
        End If
    End Sub
    Private Sub Text37_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text37.MouseDown
        On Error Resume Next
        If RkCheckRemarksMultiline() = 1 Then
            If eventArgs.Button = 2 Then
            End If
        End If
    End Sub
    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text43))
        Text43.BackColor = System.Drawing.Color.Lime
        ' While Command2 shows "&Modify", the list grid replaces MSHFlexGrid2 so existing entries
        ' can be picked.
        If Command2.Text = "&Modify" Then
            MSHFlexGrid2.Visible = False
            ListGrid.Visible = True
        End If
    End Sub

    Private Sub Text43_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Command1_Click(eventSender, System.EventArgs.Empty)
        End If
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White
        ' Leave runs before Validating, so the text is already formatted when it is checked.
        ' "12.5" becomes "12.50", "12abc" becomes "12.00", "abc" becomes "0.00" and passes, and
        ' "-5" becomes "-5.00", which Validating rejects.
        Text43.Text = Format(Val(Text43.Text), "########0.00")
    End Sub
    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        If isFormClosing Then eventArgs.Cancel = False : Exit Sub ''Fix For TFS Issue : 22997

        If IsNumeric(Text43.Text) = False Then
            If Text43.Text.Trim.Length > 0 Then
                Cancel = True
            End If
        Else
            ' Zero is accepted and negative amounts cancel. Accepted values are written back with
            ' two decimals.
            If Val(Text43.Text) < 0 Then
                Cancel = True
            Else
                Text43.Text = Format(Val(Text43.Text), "########0.00")
            End If

        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Runs on every change to the invoice number, including each keystroke. Pending items tied to
    ''' Text78 are rejected first, then the number is checked and saved against this window handle.
    ''' Clearing before reading keeps fields from the previous invoice out of the one being loaded.
    ''' </summary>
    Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Text78.Text.Trim.Length > 0 Then pmsessgballRelease.JK_RejectAll(Text78.Text, "release", Handle.ToInt32.ToString, 1, Text5)
        Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(Text5, Text78, "invno", "", "release", pms.Db, Handle.ToInt32)
        Sk_ModGlobalForDAO.SK_SavemultiStrSnoDAO(Text5, "invno", "release", pms.Db, Handle.ToInt32.ToString)
        Module3109.ReleaseClear(Me)
        Module3109.ReleaseEditRead(Text5.Text, pmsFrmOtherInforelease, Me) '[03-Mar-2012]
        ' Modify rights are reset with neutral arguments after each reload.
        Sk_ModGlobalForDAO.Sk_SetModifyRights(Me, 0, False, Date.MinValue, "", "", False)
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        ' The computer name goes to the reservation check and appears in the warning shown when
        ' the number is taken.
        Dim strWshNework As String = String.Empty : strWshNework = My.Computer.Name.ToString
        ' Escape accepts the number: reservation check, then save. If the grid has data rows it is
        ' reloaded when Check3 is ticked and focus goes to the grid. Otherwise focus moves on to
        ' the product field.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "Invno", "", "release", pms.G_Con, strWshNework, "", Handle.ToInt32) = False Then
                MsgBox("Please Try Other Invoice No. !!!" & Chr(13) & "Invoice No. Reserved By " & strWshNework & " ???", MsgBoxStyle.Information)
                Text5.Focus()
            Else
                If Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "Invno", "release", pms.G_Con, Handle.ToInt32) = True Then
                    ' Row 0 is treated as the header, so Rows > 1 means at least one data row and
                    ' Row 1 is the first of them.
                    If ListGrid.Rows > 1 Then
                        If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
                            Module3109.ReleaseClear(Me)
                            Module3109.ReleaseEditRead(Text5.Text, pmsFrmOtherInforelease, Me) '[03-Mar-2012]
                            Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                        End If
                        ListGrid.Row = 1
                        ListGrid.Col = 0
                        ListGrid.CellBackColor = System.Drawing.Color.Lime
                        ListGrid.Focus()
                        ListGrid.BringToFront()
                        Exit Sub
                    Else
                        TextPrd.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
        On Error Resume Next
        Dim strWshNework As String = String.Empty
        Dim SqlStr1 As String : SqlStr1 = String.Empty
        Dim SqlStr As String : SqlStr = String.Empty
        Dim Rs10 As ADODB.Recordset = New ADODB.Recordset
        strWshNework = My.Computer.Name.ToString

        If Rs10.State = ADODB.ObjectStateEnum.adStateOpen Then Rs10.Close()
        SqlStr = "Select * from Parameter"
        Rs10.Open(SqlStr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Runs on every key release, not only F2, so navigation keys handled inside these helpers
        ' take effect before the F2 and Insert branches.
        pmsessgballRelease.SK_PrevMultiStrSnoDAOAll(Me, CShort(eventArgs.KeyCode), Text5, "", "Invno", "", "release", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, 0, "", Handle.ToInt32.ToString, False) ' ''Mainly IG table no need to show barcode whether changes from FIFO to LIFO
        SK_ShowPrevIntSno(eventArgs.KeyCode, Me, "InvNo", "InvDate", "Release")
        Dim ColNAME As String : ColNAME = String.Empty
        Dim ColSize As String : ColSize = String.Empty
        Dim ColType As String : ColType = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The three comma lists must line up position by position with the five columns of the
            ' SELECT. ColSize gives the width and ColType a type code for each column.
            ColNAME = "INVOICE NO.,INVOICE DATE ,GROSS AMOUNT,NO. OF ITEMS,CALCULATION ON"
            ColSize = "1270,1500,1700,1500,2000"
            ColType = "7,1,7,7,1"

            ' The comboascdsc flag in the Parameter table selects ascending invoice order when
            ' true, otherwise descending by invoice number.
            If Rs10.Fields("comboascdsc").Value = True Then
                SqlStr1 = "SELECT RELEASE.INVNO, format(RELEASE.INVDATE,'dd/MM/yyyy') As INVDATE, format(RELEASE.gross,'#########0.00'), RELEASE.noitem, RELEASE.calculationon FROM RELEASE Order By invno,invdate"
            Else
                SqlStr1 = "SELECT RELEASE.INVNO, format(RELEASE.INVDATE,'dd/MM/yyyy') As INVDATE, format(RELEASE.gross,'#########0.00'), RELEASE.noitem, RELEASE.calculationon FROM RELEASE Order By invno DESC,invdate"
            End If
            ' The picked invoice number is written into Text5 with its date into Text6. The number
            ' is then checked, the party is validated into Text11 and the previous-record helper
            ' is refreshed.
            Sk_ModSelection.Sk_MultiColSelectionWindow((Text5), SqlStr1, pms.G_Con, Text6, ColNAME, ColSize, ColType, 0, 0, Nothing, "RELEASE EXISTING RECORDS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "invno", "", "release", pms.G_Con, strWshNework, "", Handle.ToInt32) = False Then
                MsgBox("Please Try Other Invoice No. !!!" & Chr(13) & "Invoice No. Reserved By " & strWshNework & " ???", MsgBoxStyle.Information)
                Text5.Focus()
            End If
            Text5.Focus()
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text11, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")
            pmsessgballRelease.SK_PrevMultiStrSnoDAOAll(Me, CShort(eventArgs.KeyCode), Text5, "", "Invno", "", "release", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, 0, "", Handle.ToInt32.ToString, False) ' ''Mainly IG table no need to show barcode whether changes from FIFO to LIFO

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            ' The mask is removed before the text is cleared and then put back, so today's date is
            ' written into an empty ##/##/#### mask in dd/MM/yyyy order.
            Text6.Mask = ""
            Text6.Text = ""
            Text6.Mask = "##/##/####"
            Text6.Text = Format(Date.Now, "dd/MM/yyyy")
        End If

        strWshNework = Nothing
        SqlStr1 = Nothing
        SqlStr = Nothing
        ColNAME = Nothing
        ColSize = Nothing
        ColType = Nothing
        ' The Parameter recordset is opened for every key, so it is closed here before the
        ' reference is released.
        If Not Rs10 Is Nothing Then Rs10.Close()
        Rs10 = Nothing
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim strWshNework As String = String.Empty : strWshNework = My.Computer.Name.ToString

        If isFormClosing Then eventArgs.Cancel = False : Exit Sub ''Fix For TFS Issue : 22997

        ' A blank invoice number is accepted with no reservation or numeric check.
        If Text5.Text.Trim = "" Then Exit Sub
        If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "invno", "", "release", pms.G_Con, strWshNework, "", Handle.ToInt32) = False Then
            MsgBox("Please Try Other Invoice No. !!!" & Chr(13) & "Invoice No. Reserved By " & strWshNework & " ???", MsgBoxStyle.Information)
            Cancel = (True)
        Else
            ' A failed save cancels the edit. On success the form reloads the record only when
            ' Check3 is ticked, and then unticks it.
            If Sk_Mod_Req_Globalfunction.SK_SavemultiStrSno(Text5, "invno", "release", pms.G_Con, Handle.ToInt32) = False Then
                Cancel = (True)
            Else
                If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Module3109.ReleaseClear(Me)
                    Module3109.ReleaseEditRead(Text5.Text, pmsFrmOtherInforelease, Me) '[03-Mar-2012]
                    Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        ' The numeric check runs whatever the reservation outcome. "A12" keeps focus even after it
        ' was reserved and saved.
        If IsNumeric(Text5.Text) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        strWshNework = Nothing
    End Sub
    Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text51)
        Text51.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text51_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text51_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        ToolTip1.SetToolTip(Text6, Format(Text6.Text, "long date"))
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        If isFormClosing Then eventArgs.Cancel = False : Exit Sub ''Fix For TFS Issue : 22997

        Dim J As Integer
        Dim MaskEd As Boolean

        ' The masked text is converted first, so IsDate and DateCheck see the converted form.
        Text6.Text = PmsUtl.Sk_MaskDateConversion(Text6.Text)
        If IsDate(Text6.Text) = False Then
            ' An unparseable date is accepted only when the mask is still blank; any partly typed
            ' date cancels and keeps focus.
            MaskEd = DateFormatDll.Module1.IsMaskDateBlank(Text6)
            If MaskEd = False Then
                Cancel = True
                Text6.Focus()
            End If
        Else
            J = pms.DateCheck(Text6)
            ' A result of 1 from DateCheck rejects the date. The text is still rewritten by
            ' DateFormat in either case.
            If J = 1 Then
                Cancel = True
            End If
            Text6.Text = pms.DateFormat((Text6))
        End If
        J = 0 : MaskEd = False
        eventArgs.Cancel = Cancel
    End Sub

End Class
