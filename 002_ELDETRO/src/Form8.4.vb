' Handles keyboard and focus events on a money receipt form: the receipt number box Text1, the
' detail grid MSHFlexGrid1, a secondary grid MSHFlexGrid2 and Text10. When a receipt number is
' typed or picked, it goes through the shared multi-user number reservation helpers, keyed by the
' form's window handle. The payment detail form is then rebuilt and the stored receipt is read
' back into the controls. Pressing Enter on a detail row moves it back into the edit boxes and
' removes it from the grid, unless the adjustment check reports an existing adjustment. Almost
' every handler uses On Error Resume Next, so a failing call is skipped silently instead of
' stopping the event.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.IO.Compression

Partial Friend Class Form8
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Control that gets focus back when MSHFlexGrid2 is closed with Escape; if it is Nothing, the
	''' Focus call fails and On Error Resume Next skips it.
	''' </summary>
	Dim C_ctrl As System.Windows.Forms.Control
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Enter on a row moves its four cells into Combo3 and Text3-Text5 for re-entry and deletes the
    ''' row. Escape, while menu8 is 8012, re-enables Command1 and Command3.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim i As Integer
        Dim V As Boolean
        Dim balance As Double
        Dim mycode As Integer
        Dim strParty As String = String.Empty
        Dim J As Integer
        Dim newval As String = String.Empty
        Dim cur As String = String.Empty
        ' Seeks below on the "party2" index use column 1 text and the pname value as keys.
        mytable3.Index = "party2"
        If eventArgs.keyAscii = Keys.Enter Then
            If Not MSHFlexGrid1.Rows <= 0 Then
                Dim CurRow As Integer = MSHFlexGrid1.Row
                cur = MSHFlexGrid1.TextMatrix(CurRow, 1)
                mytable3.Seek("=", cur)
                If Not mytable3.NoMatch Then
                    ' Only a row whose party has accounttype 1 goes through the adjustment check;
                    ' any other row is removed without it.
                    If mytable3.Fields.Item("accounttype").Value = 1 Then
                        newval = Text1.Text
                        mytable3.Index = "party2"
                        ' Scans for the first grid row whose party has accounttype 1 and copies
                        ' its pname and its column 3 amount into the shared gross variable. If no
                        ' row matches, strParty stays empty and gross keeps its earlier value.
                        For J = 0 To MSHFlexGrid1.Rows - 1
                            mytable3.Seek("=", MSHFlexGrid1.TextMatrix(J, 1).Trim)
                            If Not mytable3.NoMatch Then
                                If mytable3.Fields.Item("accounttype").Value = 1 Then
                                    strParty = mytable3.Fields.Item("pname").Value
                                    gross = Val(MSHFlexGrid1.TextMatrix(J, 3))
                                    Exit For
                                End If
                            End If
                        Next
                        mytable3.Seek("=", strParty)
                        If Not mytable3.NoMatch Then
                            If mytable3.Fields.Item("accounttype").Value = 1 Then
                                mycode = mytable3.Fields.Item("pcode").Value
                            End If
                        End If
                        ' The balance checked is the gross of the first accounttype 1 row, which
                        ' need not be the selected row. If rows 0 and 2 both qualify with 500 and
                        ' 300 in column 3, Enter on row 2 still passes 500.
                        balance = gross
                        mytable3.Index = "party1"
                        ' When the validator finds an adjustment for this receipt number, the row
                        ' is kept and control jumps to QUIT, which restores the "party1" index.
                        V = SK_ModAdjustBillDAO.Sk_BillAdjValidateDAO(newval, SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, 1, balance)
                        If V = True Then
                            MsgBox("Adjustment Present ! Please Check")
                            GoTo QUIT
                        End If
                    End If
                End If
                Combo3.Text = MSHFlexGrid1.TextMatrix(CurRow, 0)
                Text3.Text = MSHFlexGrid1.TextMatrix(CurRow, 1)
                Text4.Text = MSHFlexGrid1.TextMatrix(CurRow, 2)
                Text5.Text = MSHFlexGrid1.TextMatrix(CurRow, 3)
                ' Text7 holds a count that is reduced by one for each removed row.
                Text7.Text = CStr(Val(Text7.Text) - 1)
                MSHFlexGrid1.TextMatrix(CurRow, 0) = ""
                MSHFlexGrid1.TextMatrix(CurRow, 1) = ""
                MSHFlexGrid1.TextMatrix(CurRow, 2) = ""
                MSHFlexGrid1.TextMatrix(CurRow, 3) = ""
                ' Shifts every later row up by one, then drops the last row. With four rows and
                ' CurRow 1, rows 2 and 3 move into 1 and 2, and Rows becomes 3. If CurRow is the
                ' last row, the loop does nothing and the cleared row is just cut off.
                For i = CurRow To MSHFlexGrid1.Rows - 2
                    MSHFlexGrid1.TextMatrix(i, 0) = MSHFlexGrid1.TextMatrix(i + 1, 0)
                    MSHFlexGrid1.TextMatrix(i, 1) = MSHFlexGrid1.TextMatrix(i + 1, 1)
                    MSHFlexGrid1.TextMatrix(i, 2) = MSHFlexGrid1.TextMatrix(i + 1, 2)
                    MSHFlexGrid1.TextMatrix(i, 3) = MSHFlexGrid1.TextMatrix(i + 1, 3)
                Next
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
                SetBalance(Me)
            End If
            ' Exit Sub skips QUIT, so on this path mytable3 keeps whichever index was last set.
            Text3.Focus()
            Exit Sub
        ElseIf eventArgs.keyAscii = Keys.Escape And menu8 = 8012 Then
            Command1.Enabled = True
            Command3.Enabled = True
            Command1.Focus()
        End If
' Restores the "party1" index on mytable3 after the adjustment check or the Escape path.
QUIT:
        mytable3.Index = "party1"
        i = 0
        V = Nothing
        balance = Nothing
        mycode = Nothing
        strParty = Nothing
        J = Nothing
        newval = Nothing
        cur = Nothing
    End Sub

    ''' <summary>
    ''' Escape hides the secondary grid and sends focus back to C_ctrl.
    ''' </summary>
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = Keys.Escape Then
            C_ctrl.Focus()
            MSHFlexGrid2.Visible = False
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change to the receipt number. When Text78 holds a positive value, JK_RejectAll
    ''' runs first for the "money" table under this form's handle. If the text is the "Please
    ''' Wait..." placeholder (case and surrounding spaces ignored) or the form caption is empty, the
    ''' form is cleared instead of loading a record.
    ''' </summary>
    Public Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        If Command1.Text <> "&Modify" Then
        End If
        If Val(Text78.Text) > 0 Then
            pmsessgball.JK_RejectAll(Text78.Text, "money", CStr(Me.Handle.ToInt32), 1, Text1)
        End If
        Dim strData As String = String.Empty
        strData = Text1.Text.Trim.ToLower()
        If strData = "Please Wait...".ToLower() OrElse Me.Text = "" Then
            SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "[money]", pms.Db, CStr(Me.Handle.ToInt32))
            MoneyClear(Me, frmAdvPaymentMoney)
        Else
            ' Loads the record. A Tag of 2 on Text1 sends focus to the date box Text2 once and
            ' then clears the flag.
            Text1_Change()
            If Val(Text1.Tag) = 2 Then
                Text2.Focus()
                Text1.Tag = ""
            End If
            strData = Nothing
            Sk_ModGlobalForDAO.Sk_SetModifyRights(Me, 0, False, #12:00:00 AM#, "", "", False)
        End If
    End Sub
    ''' <summary>
    ''' Loads the receipt whose number is in Text1. The number is first checked and saved through
    ''' the reservation helpers under this form's handle. Next, frmAdvPaymentMoney is closed and
    ''' replaced by a new frmMoneyDetail, so no detail from the previous receipt is carried over.
    ''' Finally the form is cleared and filled by MoneyRecordRead.
    ''' </summary>
    Public Sub Text1_Change()
        On Error Resume Next
        Dim i As Integer
        Dim cl As String
        SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "[money]", pms.Db, Me.Handle.ToInt32.ToString)
        SK_SavemultiStrSnoDAO(Text1, "mno", "[money]", pms.Db, Me.Handle.ToInt32.ToString)
        frmAdvPaymentMoney.Close()
        frmAdvPaymentMoney = New frmMoneyDetail()
        MoneyClear(Me, frmAdvPaymentMoney)
        cl = String.Empty
        ' The caption uses column 1 of the first "Cr" row, read from the grid as it stands after
        ' MoneyClear and before MoneyRecordRead runs.
        For i = 0 To MSHFlexGrid1.Rows - 1
            If MSHFlexGrid1.TextMatrix(i, 0) = "Cr" Then
                cl = MSHFlexGrid1.TextMatrix(i, 1)
                Exit For
            End If
        Next
        ' Command1 showing "&Accept" means new-entry mode; any other caption is treated as
        ' editing.
        If Command1.Text = "&Accept" Then
            dmChangeFrmCaption(Me, "Money Receipt Entry ", "R.No. ", Text1.Text, cl)
        Else
            dmChangeFrmCaption(Me, "Money Receipt Edit ", "R.No. ", Text1.Text, cl)
        End If
        MoneyRecordRead(Me, Text1.Text, frmAdvPaymentMoney, 0)
        i = Nothing
        cl = Nothing
    End Sub
    ''' <summary>
    ''' The lime highlight stays while Text1 has focus; Text1_Leave sets it back to white.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Call DateFormatDll.Module1.TextSelect(Text1)
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Reacts only to Escape. It confirms no other client has reserved the number, reloads the
    ''' record if SK_SavemultiStrSnoDAO returns False, and then moves focus to Combo1 in either
    ''' case.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> System.Windows.Forms.Keys.Escape Then
            GoTo EventExitSub
        End If
        ' P_Cl is passed into the reservation check and then shown in the message as the client
        ' holding the number.
        If Not Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "[money]", pms.Db, P_Cl, "", Me.Handle.ToInt32) Then MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & P_Cl & " ???", 64) : Text1.Focus() : Exit Sub
        If SK_SavemultiStrSnoDAO(Text1, "mno", "[money]", pms.Db, Me.Handle.ToInt32) = False Then
            MoneyClear(Me, frmAdvPaymentMoney)
            MoneyRecordRead(Me, Text1.Text, frmAdvPaymentMoney, 0)
            Combo1.Focus()
            Exit Sub
        End If

        Combo1.Focus()
EventExitSub:
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' KeyValidateSpecialChar replaces special characters before KeyValidate and KeyF see the
        ' key.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyValidate(Asc(eventArgs.KeyChar))
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' F2 opens a searchable list of existing receipts, and Insert puts today's date in Text2.
    ''' SK_PrevMultiStrSnoDAOAll runs at the end for every key, so on F2 it runs both before and
    ''' after the list.
    ''' </summary>
    Public Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim strSelected As String = String.Empty
        Dim strSql As String = String.Empty
        Dim str1 As String = String.Empty
        Dim str2 As String = String.Empty
        Dim str3 As String = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            pmsessgball.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "mno", "", "[money]", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            Text2.Text = CStr(Today)
        End If
        str1 = String.Empty
        str2 = String.Empty
        str3 = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' str1 holds the column headings, str2 the column widths and str3 the per-column flags
            ' passed to the selection window.
            str1 = "MNO,MDATE,PARTY, NARRATION,MOP,MOPNO,MOPDATE,MOPBANK,PAYABALE AT,GROSS,CLEARDATE,ITEMS,PRINTED"
            str2 = "1000,1200,3000,1500,3000,1000,2000"
            str3 = "1,1,1,1,1,1,1,1,1,1,7"
            ' The "comboascdsc" parameter chooses ascending or descending order; the two queries
            ' differ only in the ORDER BY.
            If KbModCommonForAll.GetParameterDataTable("comboascdsc", False, 0) = True Then
                ' Returns one row per receipt that has at least one credit line for an accounttype
                ' 1 party, with those credit amounts summed. MOP codes C, H, D, E and R become
                ' names, and any other code gives Null. Val sorts receipt numbers as numbers, so
                ' "10" comes after "9".
                strSql = "SELECT  [MONEY].MNO, format([MONEY].MDATE,'dd/MM/yyyy'), last(PARTY.PNAME) as pname, [MONEY].NARRATION, (IIF([MONEY].MOP = 'C', 'CASH', " & _
                           " IIF([MONEY].MOP = 'H', 'CHEQUE', " & _
                           "IIF([MONEY].MOP = 'D', 'DRAFT', " & _
                           "IIF([MONEY].MOP = 'E', 'ECS', " & _
                           "IIF([MONEY].MOP = 'R', 'CARD')))))) AS MODE, " & _
                           "[MONEY].MOPNO, [MONEY].MOPDATE, [MONEY].MOPBANK, [MONEY].MOPPAY,sum(MONEYDETAIL.cramount) as cramount, " & _
                           " [MONEY].CLEARDATE, [MONEY].NOOFITEM, [MONEY].PRINTCOPY FROM         " & _
                           "(([MONEY] LEFT OUTER JOIN MONEYDETAIL ON [MONEY].MNO = MONEYDETAIL.MNO) LEFT OUTER JOIN  " & _
                           "PARTY ON MONEYDETAIL.PCODE = PARTY.PCODE) WHERE     PARTY.accounttype = 1 AND MONEYDETAIL.CRAMOUNT > 0  group by  [money].mno,[MONEY].MDATE, [MONEY].NARRATION,[MONEY].MOP , " & _
                            "[MONEY].MOPNO,[MONEY].MOPDATE, [MONEY].MOPBANK, [MONEY].MOPPAY, " & _
                            "[MONEY].CLEARDATE, [MONEY].NOOFITEM, [MONEY].PRINTCOPY ORDER BY val([MONEY].Mno) ASC"
            Else
                strSql = "SELECT  [MONEY].MNO, format([MONEY].MDATE,'dd/MM/yyyy'),  last(PARTY.PNAME) as pname, [MONEY].NARRATION, (IIF([MONEY].MOP = 'C', 'CASH', " & _
                           " IIF([MONEY].MOP = 'H', 'CHEQUE', " & _
                           "IIF([MONEY].MOP = 'D', 'DRAFT', " & _
                           "IIF([MONEY].MOP = 'E', 'ECS', " & _
                           "IIF([MONEY].MOP = 'R', 'CARD')))))) AS MODE, " & _
                           "[MONEY].MOPNO, [MONEY].MOPDATE, [MONEY].MOPBANK, [MONEY].MOPPAY,sum(MONEYDETAIL.cramount) as cramount, " & _
                           "[MONEY].CLEARDATE, [MONEY].NOOFITEM, [MONEY].PRINTCOPY FROM         " & _
                           "(([MONEY] LEFT OUTER JOIN MONEYDETAIL ON [MONEY].MNO = MONEYDETAIL.MNO) LEFT OUTER JOIN  " & _
                           "PARTY ON MONEYDETAIL.PCODE = PARTY.PCODE) WHERE     PARTY.accounttype = 1 AND MONEYDETAIL.CRAMOUNT > 0 group by [money].mno,[MONEY].MDATE, [MONEY].NARRATION,[MONEY].MOP , " & _
                           "[MONEY].MOPNO,[MONEY].MOPDATE, [MONEY].MOPBANK, [MONEY].MOPPAY, " & _
                           "[MONEY].CLEARDATE, [MONEY].NOOFITEM, [MONEY].PRINTCOPY ORDER BY val([MONEY].Mno) DESC"
            End If
            ' Text1 and Text2 are passed to the selection window; the resulting number is then
            ' checked against reservations held by other clients.
            strSelected = Sk_ModSelection.Sk_MultiColSelectionWindow(Text1, strSql, pms.G_Con, Text2, str1, str2, str3, 0, 0, Nothing, "MONEY RECEIPT SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            If Not Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "[money]", pms.Db, P_Cl, "", Me.Handle.ToInt32) Then MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & P_Cl & " ???", 64) : Text1.Focus()
        End If
        pmsessgball.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "mno", "", "[money]", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
        strSelected = Nothing
        strSql = Nothing
        str1 = Nothing
        str2 = Nothing
        str3 = Nothing
    End Sub

    ''' <summary>
    ''' In entry mode, a number already present in mytable9 under index "Money1" is rejected and
    ''' focus returns to Text1, so the lime highlight stays.
    ''' </summary>
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        If Command1.Text = "&Accept" Then
            mytable9.Index = "Money1"
            mytable9.Seek("=", Text1.Text.Trim)
            If Not mytable9.NoMatch Then MsgBox("Rec. No. Already Exist ", MsgBoxStyle.OkOnly, "Money Receipt") : Text1.Focus() : Exit Sub
        End If
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Validation is skipped when focus is moving to Command2. Otherwise no other client may hold
    ''' the number, and after the reservation is saved the text must be empty or a positive number:
    ''' "12A" and "0" cancel, while "" and "15" pass.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' P_Cl starts as this machine's name for the reservation check and is cleared before the
        ' handler ends.
        P_Cl = My.Computer.Name
        If Me.ActiveControl.Name.ToUpper = "Command2".ToUpper Then eventArgs.Cancel = Cancel : Exit Sub
        If Not Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "[money]", pms.Db, P_Cl, "", Me.Handle.ToInt32) Then MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information) : eventArgs.Cancel = True : Exit Sub
        If SK_SavemultiStrSnoDAO(Text1, "mno", "[money]", pms.Db, Me.Handle.ToInt32) = False Then
            MoneyClear(Me, frmAdvPaymentMoney)
            MoneyRecordRead(Me, Text1.Text, frmAdvPaymentMoney, 0)
        End If
        If Not IsNumeric(Text1.Text) Then
            If Text1.Text.Length > 0 Then
                Cancel = True
            End If
        Else
            If Val(Text1.Text) <= 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
        If Cancel Then Text1.Focus()
        Cancel = False
        P_Cl = Nothing
    End Sub
    ''' <summary>
    ''' Text10 selects all its text on entry and uses the shared DateFormatDll key handling, without
    ''' Text1's highlight.
    ''' </summary>
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Call DateFormatDll.Module1.TextSelect(Text10)
        Text10.SelectAll()
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
End Class
