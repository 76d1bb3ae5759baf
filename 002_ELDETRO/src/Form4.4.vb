' Part of Form4 that handles keyboard flow, check boxes that show or hide panels, and lookups
' against the taxplan and party tables through DAO. Enter (character 13) either moves focus to a
' chosen control or is passed to KeyF, and several combos first copy their text into a partner
' control. The Enter handlers of the combos refill their lists from Db only when a count query
' disagrees with the current item count, then call DropCombo. The Validating handlers reopen
' taxplan into the shared Mytable70 and Seek the typed text, while Combo9's Leave handler uses
' Mytable3, which must already be open. Every handler begins with On Error Resume Next, so a
' failing statement is skipped and the rest of the handler still runs.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access
Imports DateFormatDll
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility
Partial Friend Class Form4
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Combo13's Enter-key handler sets this box's TabStop, basing it on whether Text13 holds text.
	''' </summary>
	Public WithEvents Text43 As System.Windows.Forms.TextBox

    Private Sub Check1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check1.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' An unchecked box means Frame2 is hidden, so Enter jumps past its fields to Command1;
            ' otherwise it goes to Text12 inside the frame.
            If Check1.CheckState = 0 Then
                Command1.Focus()
            Else
                Text12.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Check1_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check1.CheckStateChanged
        On Error Resume Next
        ' Product Wise Opening Stock shows the Opening Stock frame (Frame2, from Text12 on), as
        ' Check3 does for Frame6.
        If Check1.CheckState = 0 Then
            Frame2.Visible = False
        ElseIf Check1.CheckState = 1 Then
            Frame2.Visible = True
        End If
    End Sub

    Private Sub Check2_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check2.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub Check3_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check3.CheckStateChanged
        On Error Resume Next
        If Check3.CheckState = 0 Then
            Frame6.Visible = False
        ElseIf Check3.CheckState = 1 Then
            Frame6.Visible = True
        End If
    End Sub

    Private Sub Check3_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check3.KeyPress
        On Error Resume Next
        ' When checked, Enter goes straight to Check2 and other keys are ignored; when unchecked,
        ' every key goes through KeyF.
        If Check3.Checked = True Then
            If Asc(eventArgs.KeyChar) = 13 Then
                Check2.Focus()
            End If
        Else
            Call KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' This routine has no Handles clause and takes the key code ByRef as a Short, unlike the
    ''' KeyPressEventArgs handlers around it.
    ''' </summary>
    Private Sub chkITC_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next


        If KeyAscii = 13 Then
            ' Sending Tab moves focus to the next control in tab order, so the order set in the
            ' designer decides where Enter lands.
            SendKeys.Send("{tab}")
        End If

    End Sub

    Private Sub Check4_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check4.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub Check6_MouseUp(eventSender As Object, eventArgs As MouseEventArgs) Handles Check6.MouseUp
        On Error Resume Next
        Dim mesgg As String
        mesgg = String.Empty
        mesgg = "Write Product PCode."
        mesgg = Nothing
    End Sub

    Private Sub Chkdeemedexport_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Chkdeemedexport.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub ChkLoose_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles ChkLoose.KeyPress

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub CmbSaLeTax_Enter(eventSender As Object, eventArgs As EventArgs) Handles CmbSaLeTax.Enter
        On Error Resume Next
        Dim q As Integer
        Dim r As DAO.Recordset
        Dim SqlStr_Renamed As String
        Dim SqlStr1 As String
        SqlStr_Renamed = String.Empty
        SqlStr1 = String.Empty
        q = 0
        ' The count is a cheap check on whether the list needs rebuilding; it uses the same filter
        ' (applicablefor=1, orderby=1) as the query that loads the names.
        SqlStr_Renamed = "select count(*) as p1 from taxplan where (applicablefor=1 and orderby = 1)"
        r = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenDynaset)
        q = r.Fields("p1").Value
        ' The list is rebuilt only when the counts differ. For example, with 3 items in the list
        ' and 4 matching rows, the list is cleared and all 4 names reloaded. If a name was renamed
        ' but the count stayed the same, the old text remains.
        If CmbSaLeTax.Items.Count <> q Then
            CmbSaLeTax.Items.Clear()
            SqlStr1 = "select taxplan.* from taxplan where applicablefor=1 and orderby =1"
            r = Db.OpenRecordset(SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' MoveFirst is guarded because an empty recordset is already at EOF, and the loop
            ' below then adds nothing.
            If r.RecordCount > 0 Then r.MoveFirst()
            Do While Not r.EOF
                CmbSaLeTax.Items.Add((r.Fields("taxname").Value))
                r.MoveNext()
            Loop
        End If
        CmbSaLeTax.SelectAll()
        DropCombo(CmbSaLeTax, 0)
        q = 0
        r = Nothing
        SqlStr_Renamed = Nothing
        SqlStr1 = Nothing
    End Sub

    Private Sub CmbSaLeTax_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles CmbSaLeTax.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub CmbSaLeTax_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles CmbSaLeTax.Validating
        On Error Resume Next

        Dim sd As String
        Dim SqlStr_Renamed As String
        sd = String.Empty
        SqlStr_Renamed = String.Empty
        SqlStr_Renamed = "taxplan"
        ' A table-type recordset is needed because Seek works only on table-type recordsets with
        ' an Index set. It is reopened on every validation, so Mytable70 always points at a fresh
        ' taxplan table here.
        Mytable70 = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenTable)
        Mytable70.Index = "taxplan1"
        sd = CmbSaLeTax.Text.Trim
        ' A blank entry passes validation, so the field may be left empty.
        If sd = "" Then Exit Sub
        ' This is an exact match on the key of index taxplan1, and it searches the whole table, so
        ' a plan outside the applicablefor=1 list is also accepted.
        Mytable70.Seek("=", (sd))
        If Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            ' Cancelling keeps focus in the combo until a matching entry is typed or the text is
            ' cleared.
            eventArgs.Cancel = True
        End If
        sd = Nothing
        SqlStr_Renamed = Nothing

    End Sub

    Private Sub CmbToutTax_Enter(eventSender As Object, eventArgs As EventArgs) Handles CmbToutTax.Enter
        On Error Resume Next
        Dim I As Integer
        Dim r As DAO.Recordset
        Dim SqlStr_Renamed As String
        Dim SqlStr1 As String
        SqlStr_Renamed = String.Empty
        SqlStr1 = String.Empty
        I = 0
        ' Uses the same filter and same count-then-reload logic as CmbSaLeTax, so both combos
        ' offer the same set of plans.
        SqlStr_Renamed = "select count(*) as p1 from taxplan where (applicablefor=1 and orderby = 1)"
        r = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenDynaset)
        I = r.Fields("p1").Value
        If CmbToutTax.Items.Count <> I Then
            CmbToutTax.Items.Clear()
            SqlStr1 = "select taxplan.* from taxplan where applicablefor=1 and orderby =1"
            r = Db.OpenRecordset(SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If r.RecordCount > 0 Then r.MoveFirst()
            Do While Not r.EOF
                CmbToutTax.Items.Add((r.Fields("taxname").Value))
                r.MoveNext()
            Loop
        End If
        CmbToutTax.SelectAll()
        DropCombo(CmbToutTax, 0)
        I = 0
        r = Nothing
        SqlStr_Renamed = Nothing
        SqlStr1 = Nothing
    End Sub

    Private Sub CmbToutTax_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles CmbToutTax.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    Private Sub CmbToutTax_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles CmbToutTax.Validating
        On Error Resume Next
        Dim etr As String
        Dim SqlStr_Renamed As String
        etr = String.Empty
        SqlStr_Renamed = String.Empty
        SqlStr_Renamed = "taxplan"
        ' Same Seek check as CmbSaLeTax_Validating: blank passes, and an unmatched text shows a
        ' message and holds focus.
        Mytable70 = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenTable)
        Mytable70.Index = "taxplan1"
        etr = CmbToutTax.Text.Trim
        If etr = "" Then Exit Sub
        Mytable70.Seek("=", (etr))
        If Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        etr = Nothing
        SqlStr_Renamed = Nothing
    End Sub

    Private Sub Combo12_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo12.Enter
        On Error Resume Next
        Dim p As Integer
        Dim r As DAO.Recordset
        Dim SqlStr_Renamed As String
        Dim SqlStr1 As String
        SqlStr_Renamed = String.Empty
        SqlStr1 = String.Empty
        p = 0
        ' Unlike the CmbSaLeTax and CmbToutTax lists, this one uses applicablefor=2.
        SqlStr_Renamed = "select count(*) as p1 from taxplan where applicablefor=2 and orderby = 1"
        r = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenDynaset)
        p = r.Fields("p1").Value
        If Combo12.Items.Count <> p Then
            Combo12.Items.Clear()
            SqlStr1 = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            ' The count recordset is closed before r is reused for the name query.
            If Not (r Is Nothing) Then
                r.Close()
            End If
            r = Db.OpenRecordset(SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If r.RecordCount > 0 Then r.MoveFirst()
            Do While Not r.EOF
                Combo12.Items.Add((r.Fields("taxname").Value))
                r.MoveNext()
            Loop
        End If

        ' This closes whichever recordset r holds last: the count query if no reload was needed,
        ' otherwise the name query.
        If Not r Is Nothing Then
            r.Close()
        End If

        DropCombo(Combo12, 0)
        p = 0
        r = Nothing
        SqlStr_Renamed = Nothing
        SqlStr1 = Nothing
    End Sub

    Private Sub Combo12_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo12.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The chosen plan is mirrored into Combo5 before KeyF handles the Enter.
            Combo5.Text = Combo12.Text
            Call KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Combo12_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo12.Validating
        On Error Resume Next
        Dim uwe As String
        Dim SqlStr_Renamed As String
        uwe = String.Empty
        SqlStr_Renamed = String.Empty
        SqlStr_Renamed = "taxplan"
        Mytable70 = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenTable)
        Mytable70.Index = "taxplan1"
        uwe = Combo12.Text.Trim
        If uwe = "" Then Exit Sub
        Mytable70.Seek("=", (uwe))
        If Mytable70.NoMatch Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        uwe = Nothing
        SqlStr_Renamed = Nothing
    End Sub

    Private Sub Combo13_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo13.Enter
    On Error Resume Next
    Dim I As Integer
    Dim r As DAO.Recordset
    Dim SqlStr_Renamed As String
    Dim SqlStr1 As String
    SqlStr_Renamed = String.Empty
    SqlStr1 = String.Empty
    I = 0
    ' The filter matches CmbSaLeTax and CmbToutTax (applicablefor=1), not the applicablefor=2 list
    ' of Combo12.
    SqlStr_Renamed = "select count(*) as p1 from taxplan where (applicablefor=1 and orderby = 1)"
    r = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenDynaset)
    I = r.Fields("p1").Value
    If Combo13.Items.Count <> I Then
        Combo13.Items.Clear()
        SqlStr1 = "select taxname from taxplan where applicablefor=1 and orderby =1"
        If Not (r Is Nothing) Then
            r.Close()
        End If
        r = Db.OpenRecordset(SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If r.RecordCount > 0 Then r.MoveFirst()
        Do While Not r.EOF
            Combo13.Items.Add((r.Fields("taxname").Value))
            r.MoveNext()
        Loop
    End If

    If Not r Is Nothing Then
        r.Close()
    End If

    DropCombo(Combo13, 0)
    I = 0
    r = Nothing
    SqlStr_Renamed = Nothing
    SqlStr1 = Nothing
    End Sub

    Private Sub Combo13_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo13.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The selection is mirrored into Combo7 before the tab stops below are worked out, so
            ' Combo7's own check sees the new text.
            Combo7.Text = Combo13.Text
            ' Each block turns TabStop off for a field that already holds non-blank text and on
            ' for an empty one, so later tabbing visits only unfilled fields. For example, Combo6
            ' holding "  " counts as empty after Trim and stays a tab stop.
            If Combo6.Text.Trim.Length > 0 Then
                Combo6.TabStop = False
            Else
                Combo6.TabStop = True
            End If

            If Text31.Text.Trim.Length > 0 Then
                Text31.TabStop = False
            Else
                Text31.TabStop = True
            End If

            If Text13.Text.Trim.Length > 0 Then
                Text13.TabStop = False
            Else
                Text13.TabStop = True
            End If
            If Text13.Text.Trim.Length > 0 Then
                Text43.TabStop = False
            Else
                Text43.TabStop = True
            End If


            If Combo5.Text.Trim.Length > 0 Then
                Combo5.TabStop = False
            Else
                Combo5.TabStop = True
            End If

            If Combo7.Text.Trim.Length > 0 Then
                Combo7.TabStop = False
            Else
                Combo7.TabStop = True
            End If
            ' This test is an exact "" comparison with no Trim, so a group name of spaces counts
            ' as filled and focus goes to Text2.
            If txtGroupName.Text = "" Then
                txtGroupName.Focus()
            Else
                Text2.Focus()
            End If

        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Combo13_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo13.Validating
    On Error Resume Next

    Dim dtf As String
    Dim SqlStr_Renamed As String
    dtf = String.Empty
    SqlStr_Renamed = String.Empty
    SqlStr_Renamed = "taxplan"
    Mytable70 = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenTable)
    Mytable70.Index = "taxplan1"
    dtf = Combo13.Text.Trim
    If dtf = "" Then Exit Sub
    ' Same taxplan1 Seek check as the other tax combos; blank passes, and no match cancels.
    Mytable70.Seek("=", (dtf))
    If Mytable70.NoMatch Then
        MsgBox("Invalid Entry")
        eventArgs.Cancel = True
    End If
    dtf = Nothing
    SqlStr_Renamed = Nothing
    End Sub

    Private Sub Combo18_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles Combo18.SelectedIndexChanged
        On Error Resume Next
        Dim C_Renamed As Integer
        Dim I As Integer
        C_Renamed = CInt(DataGridView1.Rows.Count) - 1
        I = 0
        ' Every grid row is scanned with no early exit, so when several rows have the same
        ' column-0 value, the last one wins. When none match, the five boxes keep their previous
        ' values.
        Do While I <= C_Renamed
            If Combo18.Text = DataGridView1(0, I).Value Then
                ' Columns 5 to 9 of the matched row fill Text9, Text8, Text30, Text14 and Text4 in
                ' that order, so reordering grid columns changes what each box shows.
                Text9.Text = DataGridView1(5, I).Value
                Text8.Text = DataGridView1(6, I).Value
                Text30.Text = DataGridView1(7, I).Value
                Text14.Text = DataGridView1(8, I).Value
                Text4.Text = DataGridView1(9, I).Value
            End If
            I = I + 1
        Loop
        I = 0
    End Sub

    Private Sub Combo18_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo18.Enter
        On Error Resume Next
        ' The list is rebuilt from column 0 on every entry, so it follows the grid's current rows
        ' and order, and repeated values appear more than once.
        Combo18.Items.Clear()
        Dim k As Object
        For k = 0 To CInt(DataGridView1.Rows.Count) - 1
            Combo18.Items.Add(DataGridView1(0, k).Value)
        Next k

        k = Nothing
    End Sub

    Private Sub Combo8_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo8.KeyPress
    On Error Resume Next
    If Asc(eventArgs.KeyChar) = 13 Then
        ' The typed group is copied into txtGroupName, which Combo13's Enter handler checks before
        ' choosing where focus goes.
        txtGroupName.Text = Combo8.Text
        SendKeys.Send("{tab}")
    End If
    eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Combo9_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo9.Enter
    On Error Resume Next
    Dim I As Integer
    Dim yetout As Integer
    Dim r As DAO.Recordset
    Dim SqlStr_Renamed As String
    Dim ds1 As String

    SqlStr_Renamed = String.Empty
    ds1 = String.Empty
    yetout = 0
    ' The count covers party rows with accounttype = 2, the same set the item query loads.
    SqlStr_Renamed = "select count (*) as pp from party where accounttype = 2"
    r = Db.OpenRecordset(SqlStr_Renamed, DAO.RecordsetTypeEnum.dbOpenDynaset)
    yetout = r.Fields("pp").Value
    ds1 = "select Pname,pcode  from party where accounttype = 2"
    If Not (r Is Nothing) Then
        r.Close()
    End If
    ' The name query is opened even when the list is not reloaded; it is then only closed below.
    r = Db.OpenRecordset(ds1, DAO.RecordsetTypeEnum.dbOpenDynaset)
    If Combo9.Items.Count <> yetout Then
        Combo9.Items.Clear()
        If r.RecordCount > 0 Then r.MoveFirst()
        Do While Not r.EOF
            ' Each item is the name, three spaces, then the trimmed pcode, e.g. name X with pcode
            ' 104 gives "X   104". Combo9_Leave depends on the code being the text after the last
            ' space.
            Combo9.Items.Add(r.Fields("Pname").Value.ToString & "   " & r.Fields("pcode").Value.ToString.Trim)
            r.MoveNext()
        Loop
    End If


    If Not r Is Nothing Then
        r.Close()
    End If

    DropCombo(Combo9, 0)
    I = 0
    yetout = 0
    r = Nothing
    SqlStr_Renamed = Nothing
    ds1 = Nothing
    End Sub

    Private Sub Combo9_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo9.KeyPress
    On Error Resume Next
    If Asc(eventArgs.KeyChar) = 13 Then
        ' The selected "name   code" text is copied into Combo6 before KeyF handles the Enter.
        Combo6.Text = Combo9.Text
        KeyF(eventArgs)
    End If
    End Sub

    Private Sub Combo9_Leave(eventSender As Object, eventArgs As EventArgs) Handles Combo9.Leave
    On Error Resume Next
    Dim SqlStr_Renamed As String
    SqlStr_Renamed = String.Empty
    Mytable3.Index = "party1"
    ' Text49 is filled only while it is empty, so leaving Combo9 again after a lookup does not
    ' overwrite it.
    If (Text49.Text.Trim.Length > 0) = True Then Return
    SqlStr_Renamed = Combo9.Text.Trim
    If SqlStr_Renamed = "" Then Exit Sub
    Dim Ltrpos As Integer
    Dim splcode As Integer
    ' The code is taken from after the last space. For "X   104" the last space is at index 3, so
    ' Ltrpos is 4 and Substring gives "104". Text with no space gives -1 + 1 = 0, and the whole
    ' text is used.
    Ltrpos = SqlStr_Renamed.LastIndexOf(" ") + 1
    ' With Option Strict Off the substring is converted to Integer implicitly; a non-numeric tail
    ' raises an error that On Error Resume Next skips, leaving splcode at 0.
    splcode = SqlStr_Renamed.Substring(Ltrpos)
    ' The seek uses index party1, which is set at the top of this handler on the already-open
    ' Mytable3. A code with no matching party leaves Text49 empty.
    Mytable3.Seek("=", (splcode))
    If Mytable3.NoMatch Then Exit Sub
    ' A null pname becomes an empty string, so Text49 stays blank and the lookup runs again on the
    ' next Leave.
    If IsDBNull(Mytable3.Fields("pname").Value) Then
        Text49.Text = ""
    Else
        Text49.Text = (Mytable3.Fields("pname").Value)
    End If
    SqlStr_Renamed = Nothing
    splcode = 0
    Ltrpos = 0
    End Sub


End Class
