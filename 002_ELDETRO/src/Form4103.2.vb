' Tax-plan, party and company selection handlers for the form, all reading through the shared DAO
' database pms.Db. Combo10 lists tax plans and is refilled on entry only when a count query
' disagrees with its item count. Ctrl+D on it fills MSHFlexGrid1 with a per-row tax breakdown.
' Validating checks the typed plan by an index seek on the shared pms.Mytable70. Combo11 and
' Combo12 fill from parties and from pms.Mytable310 the same way, and a selection in either clears
' the others, while each event handler uses On Error Resume Next, so a failing statement is
' skipped and the next one runs.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Class Form4103
	Inherits System.Windows.Forms.Form
    Public WithEvents textbox1 As System.Windows.Forms.TextBox
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents text5_1 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents lblpack As System.Windows.Forms.Label
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents listposition As System.Windows.Forms.ListBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents txtProdCode As System.Windows.Forms.TextBox
    Public WithEvents txtMUnitShow As System.Windows.Forms.TextBox
    Public WithEvents txtPno As System.Windows.Forms.TextBox
    Public WithEvents txtPrd As System.Windows.Forms.TextBox
    Public WithEvents txtPcode As System.Windows.Forms.TextBox
    Public WithEvents txtParty As System.Windows.Forms.TextBox
    ''' <summary>
    ''' &amp;H10 is the Windows WM_CLOSE message, so isFormClosing is True only while a close
    ''' request is being processed and is reset by the next message of any kind.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H10 Then
            isFormClosing = True
        Else
            isFormClosing = False
        End If
        MyBase.WndProc(m)
    End Sub
    Private Sub Check1_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        On Error Resume Next


        ' Shift+Escape re-enables Frames 2 to 5, hides Frame7 and returns focus to Command2;
        ' Check2_KeyUp repeats the same steps.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    Private Sub Check2_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        On Error Resume Next


        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    Private Sub Combo10_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo10.Enter
        On Error Resume Next


        Dim mytable3 As Recordset
        Dim i, j As Integer
        Dim strC, str1 As String
        strC = String.Empty
        str1 = String.Empty
        i = 0
        ' Only the count is compared, so a list whose size already matches the qualifying taxplan
        ' rows is taken as current and not rebuilt.
        strC = "select count(*) as p1 from taxplan where (orderby = 1  and applicablefor=1)"
        mytable3 = pms.Db.OpenRecordset(strC, RecordsetTypeEnum.dbOpenDynaset)
        j = mytable3.Fields("p1").Value
        If Combo10.Items.Count = j Then
        Else
            Combo10.Items.Clear()
            str1 = "select taxplan.* from taxplan where orderby = 1 and applicablefor=1"
            mytable3 = pms.Db.OpenRecordset(str1, RecordsetTypeEnum.dbOpenDynaset)
            While mytable3.EOF <> True
                Combo10.Items.Add((mytable3.Fields("taxname").Value))
                mytable3.MoveNext()
            End While
        End If
        ' A tax name left in pms.NewTaxNameFromMasterCalling is matched case-insensitively against
        ' the items and, if found, placed in the combo; it and pms.NewTaxNameCre are cleared
        ' afterwards, so the name is applied on one entry only.
        If pms.NewTaxNameFromMasterCalling <> "" Then
            For i = 0 To Combo10.Items.Count - 1 Step 1
                If Combo10.Items.Item(i).ToString.ToUpper = pms.NewTaxNameFromMasterCalling.ToUpper Then
                    Combo10.Text = pms.NewTaxNameFromMasterCalling
                    Combo10.SelectAll()
                    DropCombo(Combo10, 0)
                    Exit For
                End If
            Next
        Else
            TextSelect(Combo10)
            DropCombo(Combo10, 0)
        End If
        pms.NewTaxNameFromMasterCalling = ""
        pms.NewTaxNameCre = 0
        Combo10.DroppedDown = True
        ' With no text and at least one item, the first plan is preselected so the dropped-down
        ' list opens on a value.
        If Combo10.Text = "" And Combo10.Items.Count > 0 Then Combo10.SelectedIndex = 0
        Combo10.SelectAll()
        Combo10.BackColor = System.Drawing.Color.White
        i = 0 : j = 0 : strC = Nothing : str1 = Nothing
    End Sub
	Private Sub Combo10_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo10.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
	Private Sub Combo10_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo10.KeyUp
        On Error Resume Next

        Dim pestrateamt As Double
        Dim j As Integer
        Dim mytable3 As Recordset
        Dim amt, paka, ppppp1 As Double
        Dim ppppp As Integer
        Dim pro, pcode, strd As String
        pro = String.Empty
        pcode = String.Empty
        strd = String.Empty
        Dim discount As Double

        ' Ctrl+D builds the tax breakdown for the plan named in Combo10, needing both a product in
        ' txtPrd and a plan name, or it stops with a message.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then

            pro = txtPrd.Text.Trim
            If pro = "" Then MsgBox("First Select The Product") : Exit Sub
            paka = Val(txtPno.Text)
            amt = Val(Text23.Text) * Val(Text8.Text)
            ' Text33 is subtracted from the base of rows whose afterbefore is 1; amt and paka are
            ' computed but do not reach the grid.
            ppppp1 = Val(Text33.Text)
            discount = 0
            pms.Mytable70.Index = "taxplan1"

            pcode = Combo10.Text
            If pcode = "" Then MsgBox("First Select The Tax Plan") : Exit Sub
            ' The plan name goes in as a QueryDef parameter rather than being joined into the SQL,
            ' and rows come back in orderby sequence, which matters because each row's base
            ' depends on the amounts of the rows before it.
            strd = "PARAMETERS ptaxname Text; select taxplan.* from taxplan where (taxname = ptaxname) order by orderby"
            Dim qdTax As QueryDef = pms.Db.CreateQueryDef("", strd)
            qdTax.Parameters("ptaxname").Value = pcode.Trim
            mytable3 = qdTax.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
            j = 0
            ' A plan with no rows exits before the grid is shown.
            If mytable3.RecordCount > 0 Then
                mytable3.MoveFirst()
            Else

                Exit Sub
            End If

            Combo10.Enabled = True
            With MSHFlexGrid1
                .Visible = True
                .Focus()
                ' Row 0 holds the headers; the grid starts with two rows and gains one per record,
                ' so it always ends with one blank row after the last record.
                .Cols = 5
                .Rows = 2
                .Row = j : .Col = 0 : .Text = "Amount"
                .Row = j : .Col = 1 : .Text = "Percent"
                .Row = j : .Col = 2 : .Text = "Tax / Surcharge"
                .Row = j : .Col = 3 : .Text = "Before / After"
                .Row = j : .Col = 4 : .Text = "Tax Amt."
            End With

            While mytable3.EOF <> True
                j = j + 1
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                Dim perpercent As Double = 0
                ' A null or zero percent still advances j and adds a grid row, but leaves that row
                ' empty and adds nothing to the running total.
                perpercent = IIf(IsDBNull(mytable3.Fields("percent").Value) = True, 0, Val(mytable3.Fields("percent").Value))
                If perpercent > 0 Then

                    Dim tmptaxsur As Integer = 0
                    tmptaxsur = IIf(IsDBNull(mytable3.Fields("taxsur").Value) = True, 0, mytable3.Fields("taxsur").Value)
                    ' A taxsur of 1 is charged on Text9 plus everything accumulated so far; any
                    ' other value, such as 2 for a surcharge, is charged on the accumulated amount
                    ' alone. Example with Text9 = 100 and Text33 = 0: a 10% tax row gives 10.00,
                    ' then a 5% surcharge row gives 0.50 on a base of 10, then a 2% tax row gives
                    ' 2.21 on a base of 110.50.
                    If tmptaxsur = 1 Then
                        pestrateamt = Val(Text9.Text) + discount
                    Else
                        pestrateamt = discount
                    End If

                    MSHFlexGrid1.Row = j : MSHFlexGrid1.Col = 0 : MSHFlexGrid1.Text = Format(pestrateamt, "########0.00")
                    MSHFlexGrid1.Row = j : MSHFlexGrid1.Col = 1 : MSHFlexGrid1.Text = Format(Val(mytable3.Fields("percent").Value), "########0.00")
                    MSHFlexGrid1.Row = j : MSHFlexGrid1.Col = 2
                    Dim resulttmp As Integer = 0
                    resulttmp = IIf(IsDBNull(mytable3.Fields("taxsur").Value) = True, 0, mytable3.Fields("taxsur").Value)
                    If resulttmp = 1 Then
                        MSHFlexGrid1.Text = "Tax"
                    ElseIf resulttmp = 2 Then
                        MSHFlexGrid1.Text = "Surcharge"
                    End If
                    MSHFlexGrid1.Row = j : MSHFlexGrid1.Col = 3
                    If mytable3.Fields("afterbefore").Value = 1 Then
                        MSHFlexGrid1.Text = "After Dis."
                    ElseIf mytable3.Fields("afterbefore").Value = 2 Then
                        MSHFlexGrid1.Text = "Before Dis."
                    End If
                    If mytable3.Fields("afterbefore").Value = 1 Then
                        ' Each amount is rounded to two decimals through Format before Val adds
                        ' it, so the running total equals the sum of the figures shown in column
                        ' 4. An afterbefore other than 1 takes the unreduced branch here, while
                        ' columns 3 and 4 stay blank unless it is 1 or 2.
                        discount = discount + Val(Format((pestrateamt - ppppp1) * Val(mytable3.Fields("percent").Value.ToString) / 100, "########0.00"))
                    Else
                        discount = discount + Val(Format((pestrateamt * Val(mytable3.Fields("percent").Value.ToString) / 100), "########0.00"))
                    End If

                    MSHFlexGrid1.Row = j : MSHFlexGrid1.Col = 4
                    If mytable3.Fields("afterbefore").Value = 1 Then
                        MSHFlexGrid1.Text = Format(((pestrateamt - ppppp1) * Val(mytable3.Fields("percent").Value.ToString)) / 100, "########0.00")
                    ElseIf mytable3.Fields("afterbefore").Value = 2 Then
                        MSHFlexGrid1.Text = Format(((pestrateamt) * Val(mytable3.Fields("percent").Value.ToString)) / 100, "########0.00")
                    End If
                End If
                mytable3.MoveNext()
            End While
        End If
        pestrateamt = 0
        j = 0
        mytable3 = Nothing
        amt = 0
        paka = 0
        ppppp1 = 0
        ppppp = 0
        pro = Nothing
        discount = 0
        pcode = Nothing
        strd = Nothing
    End Sub
	Private Sub Combo10_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo10.Leave
        On Error Resume Next

        ReplaceOutCalTotal(Me)
        Combo10.BackColor = System.Drawing.Color.White
    End Sub
	Private Sub Combo10_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo10.Validating
        On Error Resume Next

        Dim ppp As String
        ppp = String.Empty
        ' Seek works only on a table-type recordset, so taxplan is reopened as one into the shared
        ' pms.Mytable70 on every validation, replacing whatever it held.
        pms.Mytable70 = pms.Db.OpenRecordset("taxplan", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        pms.Mytable70.Index = "taxplan1"
        ppp = Combo10.Text.Trim
        ' Empty text passes validation; otherwise a trimmed value not found on the taxplan1 index
        ' shows a message and sets Cancel, which keeps focus in the combo.
        If ppp = "" Then
        Else
            pms.Mytable70.Seek("=", ppp)
            If pms.Mytable70.NoMatch = True Then
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        ppp = Nothing
    End Sub
	Private Sub Combo11_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo11.SelectedIndexChanged
        On Error Resume Next

        ' Selecting a party clears Combo4 and Combo12, so only one of the three combos carries a
        ' value at a time.
        Combo4.Text = ""
        Combo12.Text = ""
    End Sub
	Private Sub Combo11_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo11.Enter
        On Error Resume Next


        Dim mytable As Recordset
        Dim i, j As Integer
        Dim str, str1 As String
        str = String.Empty
        str1 = String.Empty

        j = 0
        ' The count query is matched against the item count so that the party list is rebuilt only
        ' when the number of accounttype 2 parties has changed.
        str = "select count (*) as pp from party where accounttype = 2"
        mytable = pms.Db.OpenRecordset(str, RecordsetTypeEnum.dbOpenDynaset)
        j = mytable.Fields("pp").Value
        str1 = "select party.*  from party where accounttype = 2"
        mytable = pms.Db.OpenRecordset(str1, RecordsetTypeEnum.dbOpenDynaset)
        If Combo11.Items.Count = j Then
        Else
            Combo11.Items.Clear()
            If mytable.RecordCount > 0 Then
                mytable.MoveFirst()
            End If
            While mytable.EOF <> True
                ' Each entry is the party name, three spaces, then the trimmed pcode.
                Combo11.Items.Add(CStr(mytable.Fields("Pname").Value & "   " & mytable.Fields("pcode").Value.ToString.Trim))
                mytable.MoveNext()
            End While
        End If
        DropCombo(Combo11, 0)
        mytable = Nothing : i = 0 : j = 0 : str = Nothing : str1 = Nothing
    End Sub
	Private Sub Combo11_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo11.KeyPress
        On Error Resume Next

        ' Character 27 is Escape, which hides Frame3 and returns focus to txtPrd before the key
        ' still goes on to KeyF.
        If Asc(eventArgs.KeyChar) = 27 Then Frame3.Visible = False : txtPrd.Focus()
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
	Private Sub Combo12_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo12.SelectedIndexChanged
        On Error Resume Next


        ' Selecting a company clears Combo11 and Combo4, the counterpart of Combo11's selection
        ' handler.
        Combo11.Text = ""
        Combo4.Text = ""
    End Sub
	Private Sub Combo12_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo12.Enter
        On Error Resume Next


        ' The rebuild is skipped when the item count equals pms.Mytable310.RecordCount; a rebuild
        ' walks that shared recordset to EOF and leaves its cursor there.
        If Combo12.Items.Count = pms.Mytable310.RecordCount Then
        Else
            Combo12.Items.Clear()
            If pms.Mytable310.RecordCount > 0 Then
                pms.Mytable310.MoveFirst()
            End If
            While pms.Mytable310.EOF <> True
                ' Entries are compname, three spaces and the trimmed compno, joined with + where
                ' Combo11 uses &.
                Combo12.Items.Add(CStr(pms.Mytable310.Fields("compname").Value + "   " + pms.Mytable310.Fields("compno").Value.ToString.Trim))
                pms.Mytable310.MoveNext()
            End While
        End If
        DropCombo(Combo12, 0)
    End Sub
	Private Sub Combo12_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo12.KeyPress
        On Error Resume Next


        ' Escape here does the same as in Combo11: hide Frame3, focus txtPrd, then pass the key to
        ' KeyF.
        If Asc(eventArgs.KeyChar) = 27 Then Frame3.Visible = False : txtPrd.Focus()
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
End Class
