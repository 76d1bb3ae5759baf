' Handles the keyboard, focus, mouse and validation events of a company order entry form, from the
' order number and date boxes to the godown, remark and quantity fields and three option buttons.
' Changing Text1 drives the main path: it calls JK_RejectAll for Text21, checks and saves the
' serial through the window-handle-keyed DAO helpers, clears the form, reads the stored order back
' in, and applies rights, totals and party details. Most boxes turn green on Enter and back to
' white on Leave. Validating handlers set Cancel to keep focus in a box whose text is rejected.
' Every handler begins with On Error Resume Next, so a failing call is skipped and the next
' statement still runs.
Option Strict Off
Option Explicit On
Partial Friend Class Form1001
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every key press is forwarded to KeyF, as Text1, Text11, Text15, Text16 and Text17 do,
    ''' whereas Text2, Text10 and Text12 forward only Enter (character 13).
    ''' </summary>
    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option2.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
    Private Sub Option3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option3.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
    ''' <summary>
    ''' Picks one of three order routines from the checked option button, testing Option1 first, so
    ''' only one runs even if several report checked; with none checked it shows a prompt and moves
    ''' focus to Option1 so the user can choose before trying again.
    ''' </summary>
    Private Sub PCommand5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PCommand5.Click
        On Error Resume Next
        If Option1.Checked = True Then
            SK_OrdproducByforce(Me)
        ElseIf Option2.Checked = True Then
            SK_OrdproducBySale(Me)
        ElseIf Option3.Checked = True Then
            SK_OrdproducByMax(Me)
        Else
            MsgBox("Select Any One By Force or By Sale or By Max")
            Option1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This button turns red (255,0,0) while focused and green (0,255,0) when focus leaves, the
    ''' reverse of the text boxes, which turn green only while focused.
    ''' </summary>
    Private Sub PCommand5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PCommand5.Enter
        On Error Resume Next
        PCommand5.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte))
    End Sub
    Private Sub PCommand5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PCommand5.Leave
        On Error Resume Next
        PCommand5.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    ''' <summary>
    ''' TextChanged fires on every keystroke and on every programmatic assignment, including a
    ''' picker filling Text1, so the whole load runs once per change. The sequence matters: the old
    ''' serial is handled before the new one is checked and saved, and the form is cleared before
    ''' CompanyOrderRead so fields of the previous order do not survive into the new one.
    ''' </summary>
    Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        ' Val returns 0 for empty or non-numeric text, so JK_RejectAll is skipped whenever Text21
        ' holds no positive number.
        If Val(Text21.Text) > 0 Then
            pmsessgballCompanyOrder.JK_RejectAll(Text21.Text, "companyorder", Me.Handle.ToInt32, 1, Text1)
        End If
        ' Both serial helpers receive the window handle as a string, which ties their records to
        ' this form instance rather than to the user or machine.
        SK_CheckMultiIntSnoDAO(Text1, Text21, "sno", "", "companyorder", pms.Db, Me.Handle.ToInt32.ToString)
        SK_SavemultiIntSnoDAO(Text1, "sno", "companyorder", pms.Db, Me.Handle.ToInt32.ToString)
        Call CompanyOrderClear(Me)
        ' The shared pmsFrmOtherInfoPurOrder is replaced by a new JK_FrmSaleOtherInfo on every
        ' change, so CompanyOrderRead always fills a fresh instance instead of one holding the
        ' previous order's values.
        pmsFrmOtherInfoPurOrder = New JK_FrmSaleOtherInfo
        Call CompanyOrderRead(pmsFrmOtherInfoPurOrder, Me)
        Call Sk_SetModifyRights(Me, 0, False, Date.MinValue, "", "", False)
        Call DM_CalculateTotalQty(Me)
        Call asPartyDetails()
        ' Multi-unit annotation runs when the sector id is 5 or when useMultiUnit is 1; otherwise
        ' the grid keeps the plain quantities placed there by the read.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim sRetQtyString As String = String.Empty
            Dim vpmsClsMultiUnit_UC As New pmsClsMultiUnit_UC
            ' The multi-unit rows for the order in Text1 are read into dtMUnitPOrd once, before
            ' the loop, and every grid row is then looked up in that table.
            vpmsClsMultiUnit_UC.dmReadMultiUnit(dtMUnitPOrd, Text1.Text, 2401, 2, False)
            ' Row 0 is the header, so the loop starts at 1. Columns 12, 1 and 20 form the lookup
            ' key; "Q" feeds column 3 and "F" feeds column 4. Val keeps the leading number of the
            ' cell, so "10" stays 10 and the returned text is appended to it, leaving the cell as
            ' text rather than a bare number.
            For i As Integer = 1 To MSHFlexList.Rows - 1
                sRetQtyString = vpmsClsMultiUnit_UC.getTabStripQtyInfo(dtMUnitPOrd, MSHFlexList.TextMatrix(i, 12), MSHFlexList.TextMatrix(i, 1), MSHFlexList.TextMatrix(i, 20), "Q")
                MSHFlexList.TextMatrix(i, 3) = Val(MSHFlexList.TextMatrix(i, 3)) & sRetQtyString
                sRetQtyString = vpmsClsMultiUnit_UC.getTabStripQtyInfo(dtMUnitPOrd, MSHFlexList.TextMatrix(i, 12), MSHFlexList.TextMatrix(i, 1), MSHFlexList.TextMatrix(i, 20), "F")
                MSHFlexList.TextMatrix(i, 4) = Val(MSHFlexList.TextMatrix(i, 4)) & sRetQtyString
            Next
        End If
    End Sub
    ''' <summary>
    ''' Selecting all text on entry means the first keystroke replaces the whole order number
    ''' instead of inserting into it.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
    ''' <summary>
    ''' F2 opens a multi-column picker listing every company order with its party name. The heading,
    ''' width and alignment lists are comma separated and each holds six entries, one per selected
    ''' column, so adding a column to the query needs an entry in all three.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim test As Object
        Dim NST As String = String.Empty
        Dim Datestr As String = String.Empty
        Dim ListColW As String = String.Empty
        Dim alligment As String = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Datestr = "ORDER NO,O.DATE,PARTY A/C,GROSS,NO. OF ITEMS,REMARKS"
            ListColW = "1200,1300,3000,2000,1500,3500"
            alligment = "1,1,1,7,7,1"
            ' The comboascdsc parameter chooses ascending or descending order. Sorting by val(Sno)
            ' is numeric, so 10 follows 9 instead of following 1 as plain text would.
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                NST = "SELECT  COMPANYORDER.SNO,format(COMPANYORDER.[DATE],'dd/MM/yyyy') as [Date],PARTY.PNAME,format(COMPANYORDER.GROSS,'########0.00'),COMPANYORDER.noofitem,COMPANYORDER.narration  FROM COMPANYORDER left join party on COMPANYORDER.pcode = party.pcode order by val(Sno) asc"
            Else
                NST = "SELECT  COMPANYORDER.SNO,format(COMPANYORDER.[DATE],'dd/MM/yyyy') as [Date],PARTY.PNAME,format(COMPANYORDER.GROSS,'########0.00'),COMPANYORDER.noofitem,COMPANYORDER.narration  FROM COMPANYORDER left join party on COMPANYORDER.pcode = party.pcode order by val(Sno) desc"
            End If
            ' Text1 and Text2 are handed to the picker along with the connection, headings, widths
            ' and alignment.
            test = Sk_MultiColSelectionWindow(Text1, NST, pms.G_Con, Text2, Datestr, ListColW, alligment, 0, 0, Nothing, "COMPANY ORDER SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' This call runs for every key released, not only F2, and receives the key code together
        ' with Text2's date and Text21, so stepping between orders by key is handled there.
        pmsessgballCompanyOrder.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "sno", "", "companyorder", pms.Db, Text2.Text, "date", 0, 0, 0, Text21.Text, 0, "", Me.Handle.ToInt32, False)
        ' Escape sends focus on to the party box, txtParty.
        If eventArgs.KeyCode = Keys.Escape Then txtParty.Focus()
        test = Nothing
        NST = Nothing
        Datestr = Nothing
        ListColW = Nothing
        alligment = Nothing
    End Sub
    ''' <summary>
    ''' In add mode, detected by Command2's caption "&amp;Accept", leaving the box checks whether
    ''' the number is already stored and, if so, warns and returns focus. Val turns the text into a
    ''' number for the SQL, so "abc" queries sno=0.
    ''' </summary>
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
        Dim SSQL As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        If Command2.Text = "&Accept" Then
            SSQL = "select * from companyorder where sno=" & Val(Text1.Text) & ""
            rs = pms.Db.OpenRecordset(SSQL, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' With a DAO dynaset, RecordCount is above zero as soon as one row exists, so it works
            ' as an existence test without first moving to the last record.
            If rs.RecordCount > 0 Then
                Dim sno As String = String.Empty
                rs.MoveFirst()
                sno = rs.Fields("sno").Value.ToString
                If Val(sno) > 0 Then
                    MsgBox("Rec. No. Already Exist ")
                    Text1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub Text1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseMove
    End Sub
    ''' <summary>
    ''' Starts from the incoming Cancel value and only ever sets it to True. The computer name,
    ''' upper-cased, is passed to the reservation check and shown in the message. The table index is
    ''' set to companyorder1 before the check runs.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        Dim cn As String = My.Computer.Name.ToUpper()
        pms.Mytable1001.Index = "companyorder1"
        ' Any non-numeric text keeps focus in Text1; note that the reservation check itself uses
        ' Text21, not Text1.
        If (IsNumeric(Text1.Text) = False) Then cancel = True
        If SK_MultiIntNoCreatableDAO(Text21, "Sno", "", "companyorder", pms.Db, cn, "", Me.Handle.ToInt32) = False Then
            MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & cn & " ???", MsgBoxStyle.Information)
            cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' Mirrors Text10's numeric value into Text12 on every change: empty text gives 0 and "12abc"
    ''' gives 12.
    ''' </summary>
    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        On Error Resume Next
        Text12.Text = Val(Text10.Text)
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text10))
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub
    ''' <summary>
    ''' Blank text is allowed; only non-blank, non-numeric text cancels. Text12 follows the same
    ''' rule, while Text16 and Text17 also reject negative numbers.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text10.Text) = False Then
            If Len(Text10.Text.Trim) > 0 Then cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' Totals are recalculated on every change, including the reformat done during validation.
    ''' </summary>
    Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        On Error Resume Next
        rKCompanyorderCalcTotal(Me) 'COMPANY ORDER 
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text11))
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
    ''' <summary>
    ''' A valid number is rewritten with two decimals, so "5" becomes "5.00"; this assignment fires
    ''' TextChanged again, which recalculates the totals once more.
    ''' </summary>
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text11.Text) = False Then
            If Len(Text11.Text.Trim) > 0 Then cancel = True
        Else
            Text11.Text = Format(Val(Text11.Text), "########0.00") 'COMPANY ORDER
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text12))
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text12.Text) = False Then
            If Len(Text12.Text.Trim) > 0 Then cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' An empty header box is prefilled with the "ORDER OUT HEADER" default before its text is
    ''' selected, so typing replaces the default.
    ''' </summary>
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        If Len(Text13.Text) = 0 Then Text13.Text = SK_HeadRemarks("ORDER OUT HEADER")
        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    ''' <summary>
    ''' GetNMaster is called for F2 without Shift, F2 with Ctrl or Alt, Insert without Shift, and
    ''' Ctrl+D. Shift+F2 alone skips it and only loads the header narration below, but Ctrl+Shift+F2
    ''' matches both conditions and so runs both calls.
    ''' </summary>
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text13)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then SK_GetNarration_PMS("companyorder", "header", Text13, Len(Text13.SelectedText), 0)
        ' End jumps to MaskEdBox1 and Escape back to txtPrdName, and Keyb is then called for every
        ' key regardless.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then MaskEdBox1.Focus() 'COMPANY ORDER
        If eventArgs.KeyCode = Keys.Escape Then txtPrdName.Focus()
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    ''' <summary>
    ''' Uses the same key rules as Text13 but passes ActiveControl, which is Text14 while it has
    ''' focus, and Shift+F2 loads the footer narration. Escape moves focus to Command4.
    ''' </summary>
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, ActiveControl)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then SK_GetNarration_PMS("companyorder", "footer", Text14, Len(Text14.SelectedText), 0)
        If eventArgs.KeyCode = Keys.Escape Then Command4.Focus()
    End Sub
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
    End Sub
    ''' <summary>
    ''' Entering the packing box also unchecks chkFltr each time, before the box is coloured green.
    ''' </summary>
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text15)) 'COMPANY ORDER
        chkFltr.CheckState = System.Windows.Forms.CheckState.Unchecked
        Text15.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
    End Sub
    ''' <summary>
    ''' The tooltip is reassigned on every mouse move; the text never changes.
    ''' </summary>
    Private Sub Text15_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text15.MouseMove
        On Error Resume Next
        Dim str As String = String.Empty
        str = "Shows The Packing Of The Product."
        ToolTip1.SetToolTip(Text15, str)
    End Sub
    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text16))
        Text16.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    ''' <summary>
    ''' Shift+F5 runs OrderGeneration with this form, and Keyb then sees every key.
    ''' </summary>
    Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Shift Then
            OrderGeneration(Me)
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
        On Error Resume Next
        Text16.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
    End Sub
    Private Sub Text16_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text16.MouseMove
    End Sub
    ''' <summary>
    ''' Blank or zero is allowed; non-numeric text and negative numbers, for example -1, keep focus
    ''' in the box.
    ''' </summary>
    Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text16.Text) = False Then
            If Len(Text16.Text.Trim) > 0 Then cancel = True
        Else
            If Val(Text16.Text) < 0 Then cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text17))
        Text17.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    ''' <summary>
    ''' Shift+F5, Shift+F6 and Shift+F8 each start a different order or challan routine, all
    ''' receiving this form; Keyb runs afterwards for every key.
    ''' </summary>
    Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Shift Then
            OrderGeneration(Me)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F6 And eventArgs.Shift Then
            ProductChallanClosing(Me)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F8 And eventArgs.Shift Then
            OrderGenerationMin(Me)
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
        On Error Resume Next
        Text17.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
    End Sub
    Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text17.Text) = False Then
            If Len(Text17.Text.Trim) > 0 Then cancel = True
        Else
            If Val(Text17.Text) < 0 Then cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' A double-click lists all godown names in order, passing Command1, and then validates
    ''' whatever name ended up in Text19.
    ''' </summary>
    Private Sub Text19_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.DoubleClick
        On Error Resume Next
        Dim strsql As String = String.Empty
        strsql = "Select Godownname As Godown From Godown Order By Godownname"
        Call Sk_Selectionwindow(Text19, strsql, "GODOWN LIST", pms.G_Con, Command1, 0)
        SK_SNamevalidate(Text19, "Godownname", "Godown", pms.G_Con)
    End Sub
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text19)
        Text19.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If Keys.Prior = eventArgs.KeyCode Then txtPrdName.Focus()
        If Keys.Next = eventArgs.KeyCode Then Command1.Focus()
    End Sub
    ''' <summary>
    ''' Lowercase letters a to z (codes 97 to 122) are changed to capitals as they are typed. On
    ''' Enter, a blank or unknown name reopens the godown list; only a known name is passed on to
    ''' KeyF.
    ''' </summary>
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Dim ST As String = String.Empty
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text19.Text.Trim = "" Or SK_SNamevalidate(Text19, "Godownname", "Godown", pms.G_Con) = False Then
                ST = "Select Godownname As Godown From Godown Order By Godownname"
                Call Sk_Selectionwindow(Text19, ST, "GODOWN LIST", pms.G_Con, Command1, 0)
                SK_SNamevalidate(Text19, "Godownname", "Godown", pms.G_Con)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' On leaving, the box is painted with an OLE colour value instead of the white used by the
    ''' other boxes.
    ''' </summary>
    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    ''' <summary>
    ''' Any name that SK_SNamevalidate rejects keeps focus in the godown box.
    ''' </summary>
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If (SK_SNamevalidate(Text19, "Godownname", "Godown", pms.G_Con) = False) Then cancel = True
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' The tooltip shows Text2's text in the long date format, refreshed on every change.
    ''' </summary>
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ToolTip1.SetToolTip(Text2, Format(Text2.Text, "long date"))
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect((Text2))
        Text2.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
    End Sub
    ''' <summary>
    ''' The masked text is converted first, so the IsDate test sees the converted value. An invalid
    ''' date cancels only if the mask is not blank. A valid date cancels when DateCheck returns 1,
    ''' and it is still rewritten by DateFormat even when cancelled.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        Dim DateW As Integer
        Text2.Text = Sk_MaskDateConversion(Text2.Text)
        If (IsDate(Text2.Text) = False) Then
            If DateFormatDll.Module1.IsMaskDateBlank(Text2) = False Then
                cancel = True
                ' Focus is pushed back to the active control as well as setting Cancel.
                Me.ActiveControl.Focus()
            End If
        Else
            DateW = pms.DateCheck(Text2)
            If DateW = 1 Then
                cancel = True
            End If
            Text2.Text = pms.DateFormat((Text2))
        End If
        eventArgs.Cancel = cancel
    End Sub
    ''' <summary>
    ''' An empty remarks box is prefilled with the "ORDER OUT REMARKS" default. When
    ''' RkCheckRemarksMultiline returns 1, MaxLength 0 lifts the length limit, KCount is reset and
    ''' the caret goes to the start; otherwise input is limited to 80 characters and the caret goes
    ''' to the end.
    ''' </summary>
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        If Len(Text3.Text) = 0 Then Text3.Text = SK_HeadRemarks("ORDER OUT REMARKS")
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(255, System.Byte), CType(0, System.Byte))
        If RkCheckRemarksMultiline() = 1 Then
            Text3.MaxLength = 0
            KCount = 0
            Text3.SelectionStart = 0
        Else
            Text3.MaxLength = 80
            Text3.SelectionStart = Len(Text3.Text)
        End If
    End Sub
End Class
