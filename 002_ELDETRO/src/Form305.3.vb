' Event handlers for a form's combo boxes that choose a party, a rate field, a credit note, a
' product group and a sample invoice, checking each choice against DAO recordsets and indexed
' tables held on pms. Party entries are stored as "name   code" strings, and several handlers take
' the numeric code from the text after the last space to query sale, credit and moneydetail or to
' Seek the party table. The list-filling Enter handlers refill only when the item count differs
' from the source count. Every handler runs under On Error Resume Next, so a failing statement is
' skipped and execution carries on with the next one.
Imports Microsoft.Office.Interop.Access.Dao
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Timer1 and Timer2 are switched on or off by Combo2_Leave, depending on whether the chosen
    ''' party has open credit notes or open money receipts.
    ''' </summary>
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Grid that Ctrl+D in Combo2 fills with the party's unpaid sale invoices.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Fills Combo2 with the parties that have account type 30 and StaffPerson 0 or 2, then
    ''' preselects and drops down the list.
    ''' </summary>
    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
        On Error Resume Next
        Dim i As Integer
        Dim rs As Recordset
        Dim cou, n As Integer
        Dim strsql, str1 As String

        strsql = String.Empty
        str1 = String.Empty
        n = 0

        ' The count n is compared with the current item count, so the list is rebuilt only when
        ' the number of matching parties has changed.
        strsql = "select count (pcode) as pp from party where accounttype = 30 and (StaffPerson=2 or StaffPerson=0)"

        rs = pms.Db.OpenRecordset(strsql, RecordsetTypeEnum.dbOpenDynaset)
        n = Val(rs.Fields("pp").Value.ToString)

        str1 = "select pname,pcode  from party where accounttype = 30 and (StaffPerson=2 or StaffPerson=0) order By PNAME"

        ' When the counts match, the jump skips the reload entirely, so the existing items stay as
        ' they are.
        rs = pms.Db.OpenRecordset(str1, RecordsetTypeEnum.dbOpenDynaset)
        'added code from 290515
        If Combo2.Items.Count = n Then GoTo skip
        'till here
        Combo2.Items.Clear()
        If rs.RecordCount > 0 Then rs.MoveFirst()
        Do While rs.EOF = False
            ' Each item is the name, three spaces, then the trimmed code, e.g. "PARTY A   105";
            ' the other handlers depend on the code being the last space-separated token.
            Combo2.Items.Add(rs.Fields("Pname").Value.ToString & "   " & rs.Fields("pcode").Value.ToString.Trim)
            rs.MoveNext()
        Loop

skip:   If pms.NewPartyNameFromMasterCalling <> "" Then
            ' A name handed over from the party master is matched case-insensitively against the
            ' items, and the first match is selected and shown.
            For i = 0 To Combo2.Items.Count - 1
                If UCase(VB6.GetItemString(Combo2, i)) = UCase(pms.NewPartyNameFromMasterCalling) Then
                    Combo2.Text = pms.NewPartyNameFromMasterCalling
                    DateFormatDll.Module1.TextSelect(CObj(Combo2))
                    Combo2.DroppedDown = True
                    Exit For
                End If
            Next
        Else

            DateFormatDll.Module1.TextSelect(CObj(Combo2))
            ' The list is opened only when PartyCre is 0.
            If pms.PartyCre = 0 Then
                Combo2.DroppedDown = True
            End If
        End If
        ' Blank text falls back to the first item; otherwise Text is reset from the selected item.
        If Combo2.Text.Trim = "" Then
            Combo2.SelectedIndex = 0
        Else
            Combo2.Text = Combo2.SelectedItem
        End If

        ' Clearing the handed-over name stops a later entry into the box from selecting it again.
        pms.NewPartyNameFromMasterCalling = "" ' 301115
        i = 0
        rs = Nothing
        cou = 0
        n = 0
        strsql = Nothing
        str1 = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+D shows the selected party's unpaid sale invoices in MSHFlexGrid1; Escape moves focus
    ''' to Text29.
    ''' </summary>
    Private Sub Combo2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyDown
        Dim i As Integer
        Dim rs As Recordset
        Dim cou, in1 As Integer
        Dim s As String
        On Error Resume Next
        s = String.Empty

        ' The comparison binds tighter than And, so this tests Control together with KeyCode = D.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            s = Combo2.Text.Trim
            If s = "" Then
                MsgBox("First Select The Party")
                Exit Sub
            End If
            ' For "PARTY A   105" the last space is at index 9, so in1 is 10 and the substring
            ' "105" gives code 105.
            in1 = s.LastIndexOf(" ") + 1
            cou = CInt(s.Substring(in1))

            Dim sql As String = String.Empty
            ' The party code is compared with the salespersonno column, and only invoices whose
            ' paid amount is below gross are returned.
            sql = "select sale.* from sale where (paid < gross and salespersonno =" & cou.ToString.Trim & ") order by autoinc"
            rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
            i = 1
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
            Else
                ' With no unpaid invoices, the grid is not shown and the Escape check below is not
                ' reached.
                Exit Sub
            End If
            ' Combo2 stays disabled while the grid is up, and focus moves to the grid.
            Combo2.Enabled = False
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.BringToFront()
            MSHFlexGrid1.Cols = 6
            ' The header plus one row are set up here, and each record adds one more row; with k
            ' records the grid has 2 + k rows, data sits in rows 1 to k and row k + 1 stays empty.
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Focus()
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 0
            MSHFlexGrid1.Text = "Inv No."
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 1
            MSHFlexGrid1.Text = "Inv Date"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 2
            MSHFlexGrid1.Text = "Due Date"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 3
            MSHFlexGrid1.Text = "Gross"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 4
            MSHFlexGrid1.Text = "Paid"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 5
            MSHFlexGrid1.Text = "Days"
            While rs.EOF = False
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.Row = i
                MSHFlexGrid1.Col = 0
                If IsDBNull(rs.Fields("invno").Value) = True Then
                    MSHFlexGrid1.Text = ""
                Else
                    MSHFlexGrid1.Text = rs.Fields("invno").Value
                End If
                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.Text = Format(rs.Fields("invdate").Value, "dd/MM/yyyy")
                MSHFlexGrid1.Col = 2
                MSHFlexGrid1.Text = Format(rs.Fields("duedate").Value, "dd/MM/yyyy")
                MSHFlexGrid1.Col = 3
                MSHFlexGrid1.Text = Format(rs.Fields("gross").Value, "########0.00")
                MSHFlexGrid1.Col = 4
                MSHFlexGrid1.Text = Format(rs.Fields("paid").Value, "########0.00")
                MSHFlexGrid1.Col = 5
                ' Days are counted from the invoice date to today, so an invoice dated ten days
                ' ago shows 10.
                MSHFlexGrid1.Text = DateDiff("d", rs.Fields("invdate").Value, Now.Date)
                i = i + 1
                rs.MoveNext()
            End While
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text29.Focus()
        End If

        i = 0
        rs = Nothing
        cou = 0
        in1 = 0
        s = Nothing
    End Sub

    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' On leaving Combo2, Command5 is shown and Timer1 started when the party has credit notes with
    ''' paid below gross, and Command7 and Timer2 when it has money receipts with paid below
    ''' cramount.
    ''' </summary>
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave

        On Error Resume Next
        Dim rs As Recordset
        Dim cou, in1 As Integer
        Dim s, sql, sql1 As String
        s = String.Empty
        sql = String.Empty
        sql1 = String.Empty

        s = Combo2.Text.Trim

        If s = "" Then
            Exit Sub
        End If
        in1 = s.LastIndexOf(" ") + 1
        cou = CInt(s.Substring(in1))

        ' val(creditno) orders the rows numerically, so credit 10 comes after credit 9 and not
        ' before credit 2.
        sql = "select credit.* from credit where ((paid < gross) and (pcode =" & cou.ToString.Trim & ")) order by val(creditno)"
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then rs.MoveFirst()
        If rs.RecordCount > 0 Then
            Command5.Visible = True
            Timer1.Enabled = True
        Else
            Command5.Visible = False
            Timer1.Enabled = False
        End If

        sql1 = "select moneydetail.* from moneydetail where paid < cramount and pcode =" & cou.ToString.Trim & " order by val(mno)"
        rs = pms.Db.OpenRecordset(sql1, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then rs.MoveFirst()
        If rs.RecordCount > 0 Then
            Command7.Visible = True
            Timer2.Enabled = True
        Else
            Command7.Visible = False
            Timer2.Enabled = False
        End If
        rs = Nothing
        cou = 0
        in1 = 0
        s = Nothing
        sql = Nothing
        sql1 = Nothing
    End Sub

    ''' <summary>
    ''' Rejects a party whose parsed code is not found in Mytable3; setting Cancel keeps focus in
    ''' the box.
    ''' </summary>
    Private Sub Combo2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
        On Error Resume Next
        Dim in1, cou As Integer
        Dim s As String
        s = String.Empty

        ' The index has to be set before Seek, because Seek looks up by the current index, here
        ' party1 keyed on the code.
        pms.Mytable3.Index = "party1"

        s = Combo2.Text.Trim
        If s = "" Then
            Exit Sub
        End If
        in1 = s.LastIndexOf(" ") + 1
        cou = CInt(s.Substring(in1))

        pms.Mytable3.Seek("=", cou)
        If pms.Mytable3.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If

        cou = 0
        in1 = 0
        s = Nothing
    End Sub

    Private Sub Combo25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo25.Enter
        On Error Resume Next
        Combo25.DroppedDown = True
    End Sub

    Private Sub Combo25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo25.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Accepts only salerate, traderate, mrp, instrate or purchaserate in any letter case.
    ''' </summary>
    Private Sub Combo25_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo25.Validating
        On Error Resume Next
        Dim i As String
        i = String.Empty
        i = Combo25.Text.Trim.ToLower

        ' The empty branches mark the accepted names; blank text is refused without a message, and
        ' any other text is refused with one.
        If i.ToLower = "salerate" Then
        ElseIf i.ToLower = "traderate" Then
        ElseIf i.ToLower = "mrp" Then
        ElseIf i.ToLower = "instrate" Then
        ElseIf i.ToLower = "purchaserate" Then
        ElseIf i = "" Then
            eventArgs.Cancel = True
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        i = Nothing
    End Sub

    ''' <summary>
    ''' Looks up the chosen credit note by number in Mytable18 through the credit1 index and shows
    ''' its date, gross, paid and balance.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        On Error Resume Next

        Dim cou As Integer
        pms.Mytable18.Index = "credit1"
        Text15.Mask = ""
        Text15.Text = ""
        Text15.Mask = "##/##/####"
        Text27.Text = ""
        Text34.Text = ""
        Text46.Text = ""
        Text47.Text = ""


        ' Val takes the leading number from the text, and a blank selection gives 0.
        cou = Val(Combo3.Text)

        pms.Mytable18.Seek("=", cou)
        If pms.Mytable18.NoMatch = False Then
            Text15.Text = Format(pms.Mytable18.Fields("creditdate").Value, "dd/MM/yyyy")
            Text27.Text = Format(pms.Mytable18.Fields("gross").Value, "########0.00")
            Text34.Text = Format(pms.Mytable18.Fields("paid").Value, "########0.00")
            ' Balance is gross minus paid, e.g. 1500.00 - 400.00 gives 1100.00; Text47 receives
            ' the same figure passed through Val and formatted again.
            Text46.Text = Format(pms.Mytable18.Fields("gross").Value - pms.Mytable18.Fields("paid").Value, "########0.00")
            Text47.Text = Format(Val(Text46.Text), "########0.00")
        Else
            MsgBox("Credit Not Found")
        End If

        cou = 0
    End Sub


    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        DropCombo(Combo3)
    End Sub

    Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Ctrl+A moves to List19, marks item 0 and then sets the selected index to 1; Shift+Escape
    ''' hides Frame1, re-enables Frames 2 to 5 and focuses Command2.
    ''' </summary>
    Private Sub Combo3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo3.KeyUp
        On Error Resume Next

        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            List19.Focus()
            List19.SetSelected(0, True)
            List19.SelectedIndex = 1
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Command2.Focus()
            Frame1.Visible = False
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A group change clears Combo11 and Combo12 and sets the product3 index on Mytable8; a blank
    ''' group only shows a message.
    ''' </summary>
    Private Sub Combo4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.SelectedIndexChanged
        Dim s As String
        On Error Resume Next
        s = String.Empty
        Combo11.Text = ""
        Combo12.Text = ""
        pms.Mytable8.Index = "product3"
        s = Combo4.Text.Trim
        If s = "" Then
            MsgBox("Group Not Found")
            Exit Sub
        End If
        s = Nothing
    End Sub

    ''' <summary>
    ''' Fills Combo4 with group names from Mytable7, but only when the item count differs from the
    ''' table's RecordCount.
    ''' </summary>
    Private Sub Combo4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.Enter
        On Error Resume Next
        'added code from 290515
        If Combo4.Items.Count = pms.Mytable7.RecordCount Then GoTo skipcode
        'till here
        Combo4.Items.Clear()
        ' Mytable7 is shared through pms, so its record position is left at EOF after the loop.
        If pms.Mytable7.RecordCount > 0 Then pms.Mytable7.MoveFirst()
        Do While pms.Mytable7.EOF = False
            Combo4.Items.Add(pms.Mytable7.Fields("groupname").Value)
            pms.Mytable7.MoveNext()
        Loop
skipcode:
        DropCombo(Combo4)
    End Sub

    Private Sub Combo4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo4.KeyPress
        On Error Resume Next
        ' Character code 27 is Escape: Frame3 is hidden and focus goes to TextPrd, and the key is
        ' still passed on to KeyF afterwards.
        If Asc(eventArgs.KeyChar) = 27 Then
            TextPrd.Focus()
            Frame3.Visible = False
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Runs SampleClear and then SampleEditRead, the same pair used by Combo5_Leave, so both a new
    ''' selection and leaving the box reload the form from the current invoice number.
    ''' </summary>
    Private Sub Combo5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.SelectedIndexChanged
        On Error Resume Next
        SampleClear(Me, True)
        SampleEditRead(Me, pmsFrmOtherInfoSamDist)
    End Sub

    ''' <summary>
    ''' Fills Combo5 with sample invoice numbers, ascending or descending by the comboascdsc flag in
    ''' Mytable328, unless the count already matches Mytable305's RecordCount.
    ''' </summary>
    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        Dim rs As Recordset
        Dim sa, sd As String
        On Error Resume Next
        sa = String.Empty
        sd = String.Empty
        'added code from 290515
        If pms.Mytable305.RecordCount = Combo5.Items.Count Then GoTo skipcode
        'till here
        If pms.Mytable328.Fields("comboascdsc").Value = True Then
            ' val(invno) sorts the numbers as numbers, not as text.
            sa = "select sample.* from sample order by val(invno) asc"
            rs = pms.Db.OpenRecordset(sa, RecordsetTypeEnum.dbOpenDynaset)
        Else
            sd = "select sample.* from sample order by val(invno) desc"
            rs = pms.Db.OpenRecordset(sd, RecordsetTypeEnum.dbOpenDynaset)
        End If
        If rs.RecordCount > 0 Then rs.MoveFirst()
        Combo5.Items.Clear()
        Do While rs.EOF = False
            Combo5.Items.Add(rs.Fields("invno").Value.ToString.Trim)
            rs.MoveNext()
        Loop
skipcode:
        ' The list is dropped down only when pms.DispStack is zero or less.
        If pms.DispStack <= 0 Then
            DropCombo(Combo5)
        End If
        rs = Nothing
        sa = Nothing
        sd = Nothing
    End Sub

    Private Sub Combo5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Leave
        On Error Resume Next
        SampleClear(Me, True)
        SampleEditRead(Me, pmsFrmOtherInfoSamDist)
    End Sub

    ''' <summary>
    ''' Rejects an invoice number that Seek cannot find in Mytable305 under the sale1 index; the
    ''' combo text is used as typed, without trimming.
    ''' </summary>
    Private Sub Combo5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo5.Validating
        Dim s As String

        On Error Resume Next
        s = String.Empty
        pms.Mytable305.Index = "sale1"
        s = Combo5.Text
        pms.Mytable305.Seek("=", s)
        If pms.Mytable305.NoMatch Then
            MsgBox("Not Found !!!!!")
            eventArgs.Cancel = True
        End If
        s = Nothing
    End Sub

End Class
