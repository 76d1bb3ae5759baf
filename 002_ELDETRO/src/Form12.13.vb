' Handles the party, party-code and status fields of a credit note form. Entering Text41, or
' pressing Enter or Down in it, opens a multi-column picker over party rows with accounttype 1 and
' then calls SK_Strvalidate with Text41 and Text42. Any change to Text42 reloads the party's name,
' bstno, state, state code and city from the party table. Leaving Text41 checks whether the party
' has outstanding rows and sets the form caption for entry or edit mode. The status field accepts
' only four values, and the Showpcode, ShowStatus and focusFlagCRD flags limit the automatic
' pickers to one run each.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown only while the party in Text41 has outstanding rows, as decided in Text41_LostFocus.
    ''' </summary>
    Public WithEvents Command5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Enabled and disabled together with Command5 in Text41_LostFocus.
    ''' </summary>
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Its TabStop follows Text44: it is in the tab order only while Text44 is blank.
    ''' </summary>
    Public WithEvents Command7 As System.Windows.Forms.Button

    Private Sub Text41_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text41.GotFocus
        ' With Resume Next, a statement that raises an error is skipped and the handler carries on
        ' with the next line.
        On Error Resume Next
        Dim rs2 As Object
        Dim i As Integer
        Dim A As String = String.Empty
        Dim SQL As String = String.Empty
        Dim sql2 As String = String.Empty
        Dim SqlC As String = String.Empty
        ' A pending party name is used once: it is copied into Text41 and then cleared, so later
        ' focus events do not apply it again.
        If pms.NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text41.Text = pms.NewPartyNameRplInOutFromMasterCalling
            pms.NewPartyNameRplInOutFromMasterCalling = ""
        End If
        ' A set focusFlagCRD skips exactly one focus pass, because the flag is cleared before the
        ' early exit.
        If focusFlagCRD = True Then
            focusFlagCRD = False
            Exit Sub
        End If
        Text41.SelectAll()
        Dim strCols As String = String.Empty, strHead As String = String.Empty, strWidth As String = String.Empty, strSqlQrystr As String = String.Empty
        ' Showpcode is set before the picker opens, so later focus events skip the automatic
        ' picker until the flag is cleared elsewhere.
        If Showpcode = False Then
            Showpcode = True
            ' VB's Or evaluates both sides, so SK_Strvalidate runs even when Text41 is blank.
            If Text41.Text.Trim() = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", pms.G_Con, "") = False Then
                strCols = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                strHead = "1000,3500,1200,1200,1200,1200"
                strWidth = "1,1,1,1,1"
                strSqlQrystr = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 1 order By PNAME"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text41, strSqlQrystr, pms.G_Con, txtAddress1, strCols, strHead, strWidth, 1, 0, Nothing, "LIST OF PARTY", 0, 1, strSqlQrystr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Text42 is read as the party code right after this call, so the validation must
                ' run after the picker and before that read.
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", pms.G_Con, "")
                i = 0
                A = Text41.Text
                If A = "" Then Exit Sub
                Dim ik1 As Integer
                Dim rs1 As Object
                ' Val returns 0 for blank or non-numeric text, so an empty Text42 makes the query
                ' look for pcode 0.
                ik1 = Val(Text42.Text)

                SqlC = "select * from party where pcode=" & ik1 & ""
                rs1 = pms.Db.OpenRecordset(SqlC, RecordsetTypeEnum.dbOpenDynaset)
                ' Every sms* field is cleared before the new party's name and code are set, so no
                ' value from a previously chosen party remains.
                smsPartyName = ""
                smsPartyCode = ""
                smsPPhone1 = ""
                smsPPhone2 = ""
                smsPPhone3 = ""
                smsPAdd1 = ""
                smsPAdd2 = ""
                smsPAdd3 = ""
                smsPCity = ""
                smsPState = ""
                smsPBSTNo = ""
                smsPCSTNo = ""
                smsPContactPerson = ""
                smsPFax = ""
                smsPEmail = ""
                smsPDLNo = ""
                smsPPinCode = ""
                smsPartyName = Text41.Text
                smsPartyCode = CInt(Text42.Text)
                If i > 0 Then
                    If Not IsDBNull(rs1.Fields("city").Value) Then Text2.Text = rs1.Fields("city").Value Else Text2.Text = ""
                    pmsFrmCreditObjectControls.Text29.Text = rs1.Fields("transport").Value
                    If Not IsDBNull(rs1.Fields("city").Value) Then smsPCity = rs1.Fields("city").Value Else smsPCity = ""
                    If Not IsDBNull(rs1.Fields("phone1").Value) Then smsPPhone1 = rs1.Fields("phone1").Value Else smsPPhone1 = ""
                    If Not IsDBNull(rs1.Fields("phone2").Value) Then smsPPhone2 = rs1.Fields("phone2").Value Else smsPPhone2 = ""
                    If Not IsDBNull(rs1.Fields("phone3").Value) Then smsPPhone3 = rs1.Fields("phone3").Value Else smsPPhone3 = ""
                    If Not IsDBNull(rs1.Fields("address1").Value) Then smsPAdd1 = rs1.Fields("address1").Value Else smsPAdd1 = ""
                    If Not IsDBNull(rs1.Fields("address2").Value) Then smsPAdd2 = rs1.Fields("address2").Value Else smsPAdd2 = ""
                    If Not IsDBNull(rs1.Fields("address3").Value) Then smsPAdd3 = rs1.Fields("address3").Value Else smsPAdd3 = ""
                    If Not IsDBNull(rs1.Fields("state").Value) Then smsPState = rs1.Fields("state").Value Else smsPState = ""
                    If Not IsDBNull(rs1.Fields("bstno").Value) Then smsPBSTNo = rs1.Fields("bstno").Value Else smsPBSTNo = ""
                    If Not IsDBNull(rs1.Fields("cstno").Value) Then smsPCSTNo = rs1.Fields("cstno").Value Else smsPCSTNo = ""
                    If Not IsDBNull(rs1.Fields("contactperson").Value) Then smsPContactPerson = rs1.Fields("contactperson").Value Else smsPContactPerson = ""
                    If Not IsDBNull(rs1.Fields("fax").Value) Then smsPFax = rs1.Fields("fax").Value Else smsPFax = ""
                    If Not IsDBNull(rs1.Fields("email").Value) Then smsPEmail = rs1.Fields("email").Value Else smsPEmail = ""
                    If Not IsDBNull(rs1.Fields("dlno").Value) Then smsPDLNo = rs1.Fields("dlno").Value Else smsPDLNo = ""
                    If Not IsDBNull(rs1.Fields("pincode").Value) Then smsPPinCode = rs1.Fields("pincode").Value Else smsPPinCode = ""
                End If
                If Not rs1 Is Nothing Then
                    rs1.Close()
                End If
            End If
        End If

        Dim mcount As Integer = 0

        ' Counts the active parties, those with accounttype 1 and Status 'Continue'. The IsDBNull
        ' check makes mcount 0 if no count comes back.
        SQL = "select count (*) as pp from  party where accounttype = 1 and Status ='Continue'"
        rs2 = pms.Db.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(rs2.Fields("pp").Value) Then mcount = rs2.Fields("pp").Value Else mcount = 0

        sql2 = "select party.*  from  party where accounttype = 1 and Status ='Continue'"
        rs2 = pms.Db.OpenRecordset(sql2, RecordsetTypeEnum.dbOpenDynaset)
        ' Lime marks the field that has focus. Text41_LostFocus restores the resting colour.
        Text41.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text41_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text41.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits down to 1 for Shift, 2 for Ctrl and
        ' 4 for Alt. For example, Ctrl+D gives &H20044, which becomes 2, so (Shift And 2) > 0.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Rows > 1 means the grid holds at least one row below its header. In that case Escape
            ' jumps to the first data row; otherwise focus moves on to the status field.
            If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
            Else
                If KeyCode = System.Windows.Forms.Keys.Escape Then
                    Text43.Focus()
                End If
            End If
        End If
        If (Shift And 2) > 0 And KeyCode = System.Windows.Forms.Keys.D Then
        End If
        ' Unlike Enter, the Down arrow opens the picker whatever Text41 already contains.
        If KeyCode = System.Windows.Forms.Keys.Down Then
            Dim strCols As String = String.Empty, strHead As String = String.Empty, strWidth As String = String.Empty, strSqlQrystr As String = String.Empty
            strCols = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
            strHead = "1000,3500,1200,1200,1200,1200"
            strWidth = "1,1,1,1,1"
            strSqlQrystr = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 1 order By PNAME"
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text41, strSqlQrystr, pms.G_Con, txtAddress1, strCols, strHead, strWidth, 1, 0, Nothing, "LIST OF PARTY", 0, 1, strSqlQrystr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", pms.G_Con, "")
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text41_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
        On Error Resume Next
        Dim A As String = String.Empty
        Dim rs1 As Object
        Dim i As Integer
        Dim ik1 As Integer
        Dim SqlC As String = String.Empty
        i = 0
        ' ASCII codes 97 to 122 are a to z. These letters are replaced by their capitals, so 'b'
        ' (98) becomes 'B' (66).
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
        ' Enter opens the picker only when the name is blank or does not validate. A valid name
        ' passes the key to KeyF instead.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text41.Text.Trim() = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", pms.G_Con, "") = False Then
                Dim strCols As String = String.Empty, strHead As String = String.Empty, strWidth As String = String.Empty, strSqlQrystr As String = String.Empty
                strCols = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                strHead = "1000,3500,1200,1200,1200,1200"
                strWidth = "1,1,1,1,1"
                strSqlQrystr = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 1 order By PNAME"
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text41, strSqlQrystr, pms.G_Con, txtAddress1, strCols, strHead, strWidth, 1, 0, Nothing, "LIST OF PARTY", 0, 1, strSqlQrystr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", pms.G_Con, "")
                A = Text41.Text
                If A = "" Then Exit Sub
                ik1 = Val(Text42.Text)
                SqlC = "select * from party where pcode=" & ik1 & ""
                rs1 = pms.Db.OpenRecordset(SqlC, RecordsetTypeEnum.dbOpenDynaset)
                ' A RecordCount above 0 means the party code exists. Only then are city and
                ' transport copied into Text2 and Text29.
                i = rs1.RecordCount()
                If i > 0 Then
                    If Not IsDBNull(rs1.Fields("city").Value) Then Text2.Text = rs1.Fields("city").Value Else Text2.Text = ""
                    pmsFrmCreditObjectControls.Text29.Text = rs1.Fields("transport").Value
                End If
                If Not rs1 Is Nothing Then
                    rs1.Close()
                End If
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
    End Sub

    Private Sub Text41_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text41.LostFocus
        On Error Resume Next
        Dim A As String = String.Empty
        Dim mk As String
        Dim m1 As Integer
        ' Returns the field to its resting colour, replacing the Lime set on focus.
        Text41.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        A = Text41.Text
        If A.Trim() = "" Then Exit Sub
        Dim ik1 As Integer
        Dim rs1, rs2 As Object
        Dim CREDITFOR As String = String.Empty
        ik1 = Val(Text42.Text)

        Dim SqlC As String = String.Empty
        If Val(ik1) > 0 Then
            ' The credit date is passed as dd/MM/yyyy when Text1 holds a valid date, and as an
            ' empty string otherwise.
            If IsDate(Text1.Text) Then CREDITFOR = Format(CDate(Text1.Text), "dd/MM/yyyy") Else CREDITFOR = ""

            m1 = Val(ik1)
            mk = pms.SK_ReturnOutMessage(CREDITFOR, m1, 5)
        End If
        Dim Sqls1 As String = String.Empty

        ' Collects the party's invoice numbers where paid is below the total, from sales,
        ' transfers out and debit journal lines. UNION merges any duplicate invno values into one
        ' row.
        Sqls1 = "select sale.invno from  sale where paid < gross and pcode =" & ik1.ToString().Trim() & "  Union select transferout.invno from  transferout where paid < gross and pcode =" & ik1.ToString().Trim() & " Union select journaldetail.mno as invno from  journaldetail where paid < dramount and pcode =" & ik1.ToString().Trim() & " and acctype='Dr'"
        rs1 = pms.Db.OpenRecordset(Sqls1, RecordsetTypeEnum.dbOpenDynaset)
        If rs1.RecordCount() > 0 Then rs1.MoveFirst()
        ' Opening balance rows for the same party that are not fully paid, in no1 order.
        SqlC = "select openingbalance.* from  openingbalance where paid < dramount and pcode =" & ik1.ToString().Trim() & " order by no1"
        rs2 = pms.Db.OpenRecordset(SqlC, RecordsetTypeEnum.dbOpenDynaset)
        If rs2.RecordCount() > 0 Then rs2.MoveFirst()
        ' If either query returns rows, Command5 is shown and Timer1 starts. Otherwise both are
        ' switched off, so choosing a party with nothing outstanding hides the button again.
        If rs1.RecordCount() > 0 Or rs2.RecordCount() > 0 Then
            Command5.Visible = True
            Timer1.Enabled = True
        Else
            Command5.Visible = False
            Timer1.Enabled = False
        End If
        ' The "&Accept" caption on Command2 marks a new entry; any other caption means an edit.
        ' The form title is built from Text6 and the party name.
        If Command2.Text = "&Accept" Then
            Sk_Mod_Req_Globalfunction.dmChangeFrmCaption(Me, "Credit Note Entry ", "Cdt.No. ", Text6.Text, Text41.Text)
        Else
            Sk_Mod_Req_Globalfunction.dmChangeFrmCaption(Me, "Credit Note Edit ", "Cdt.No. ", Text6.Text, Text41.Text)
        End If

    End Sub


    Private Sub Text41_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
        On Error Resume Next
        Dim A As String = String.Empty
        Dim SqlC As String = String.Empty
        Dim rs1 As Object
        Dim i As Integer
        ' A failed name check cancels validation. The cancel stays set even when the blank-text
        ' early exit below is taken.
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "Pcode", "pname", "[Party]", pms.G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
        i = 0
        A = Text41.Text.Trim()
        If A = "" Then Exit Sub
        Dim ik1 As Integer
        ik1 = Val(Text42.Text)

        SqlC = "select * from party where pcode=" & ik1 & ""
        rs1 = pms.Db.OpenRecordset(SqlC, RecordsetTypeEnum.dbOpenDynaset)
        i = rs1.RecordCount()
        ' A code that matches no party row shows a message and keeps focus in the field.
        If i = 0 Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        If Not rs1 Is Nothing Then
            rs1.Close()
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text42_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text42.TextChanged
        Dim rs1 As OleDb.OleDbDataReader
        Dim cm1 As OleDb.OleDbCommand
        Dim SqlC As String = String.Empty
        On Error Resume Next
        ' The lookup runs on every change while Text42 is not blank. The code is passed as a
        ' Double parameter rather than joined into the SQL string.
        If Text42.Text.Trim().Length > 0 Then
            SqlC = "select * from party where pcode=?"
            cm1 = New OleDb.OleDbCommand(SqlC, pms.G_OleCon)
            cm1.Parameters.Add("@pcode", OleDb.OleDbType.Double).Value = Text42.Text

            rs1 = cm1.ExecuteReader


            If rs1.HasRows Then
                rs1.Read()
                ' Text41 is overwritten with the stored party name for this code.
                Text41.Text = rs1.Item("pname").ToString
                ' Under Resume Next, an assignment that raises an error here, such as one given a
                ' DBNull column, is skipped and the remaining fields are still set.
                Label65.Text = rs1.Item("bstno")
                txtCommon(4).Text = rs1.Item("state")
                txtCommon(5).Text = rs1.Item("statecode")
                Text2.Text = rs1.Item("city")


            End If
            ' The reader is closed before the command is disposed, whether or not a row was found.
            rs1.Close()
            cm1.Dispose()
        End If
    End Sub
    Private Sub Text43_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text43.TextChanged
        On Error Resume Next
        ' Any edit of the status enables Command1.
        Command1.Enabled = True
        ' Text9 is enabled only for the exact, case-sensitive text "Price Diff.". Any other status
        ' disables it.
        If Text43.Text = "Price Diff." Then
            Text9.Enabled = True

        Else
            Text9.Enabled = False

        End If
    End Sub
    Private Sub Text43_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text43.DoubleClick
        On Error Resume Next
        Dim varRedim As String = String.Empty
        ' The same four statuses that Text43_Validating accepts.
        varRedim = "Breakage,Expired,Price Diff.,Sale Return"
        Sk_ModSelection.Sk_SelectionwindowTx(Text43, varRedim, "LIST Of PRODUCT STATUS", Text44)
        varRedim = Nothing
    End Sub
    Private Sub Text43_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text43.GotFocus
        Dim varRedim As String = String.Empty
        On Error Resume Next
        Text43.SelectAll()

        Text43.BackColor = System.Drawing.Color.Lime
        ' ShowStatus works like Showpcode: the list opens by itself only on the first focus, and
        ' only when the field is blank.
        If ShowStatus = False Then
            ShowStatus = True
            If Text43.Text.Trim() = "" Then
                varRedim = "Breakage,Expired,Price Diff.,Sale Return"
                Sk_ModSelection.Sk_SelectionwindowTx(Text43, varRedim, "LIST Of PRODUCT STATUS", Text44)
            End If
        End If
        varRedim = Nothing
    End Sub
    Private Sub Text43_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to Command2 when the grid has data rows, and to Command3 when it is
            ' empty.
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        If (KeyCode = System.Windows.Forms.Keys.A And (Shift And 2) > 0) Or (KeyCode = System.Windows.Forms.Keys.F9 And (Shift And 1) > 0) Then
        End If

        ' F9 jumps to the first data row of the grid and marks that cell yellow. It does nothing
        ' when the grid has no data rows.
        If KeyCode = System.Windows.Forms.Keys.F9 Then
            If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
                ListGrid3.CellBackColor = System.Drawing.Color.Yellow
            End If
        End If
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        End If
        Dim varRedim As String = String.Empty
        ' Enter on a blank status opens the list of statuses. With text present, the key goes to
        ' KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text43.Text.Trim() = "" Then
                varRedim = "Breakage,Expired,Price Diff.,Sale Return"
                Sk_ModSelection.Sk_SelectionwindowTx(Text43, varRedim, "LIST Of PRODUCT STATUS", Text44)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If

        varRedim = Nothing

    End Sub

    Private Sub Text43_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        Dim A As String = String.Empty
        ' The text is trimmed and lower-cased before comparison. For example, " EXPIRED " becomes
        ' "expired" and is accepted. A blank status is also allowed.
        A = Text43.Text.Trim().ToLower()
        If A = "Breakage".ToLower() Then Exit Sub
        If A = "Expired".ToLower() Then Exit Sub
        If A = "Price Diff.".ToLower() Then Exit Sub
        If A = "Sale Return".ToLower() Then Exit Sub
        If A = "" Then Exit Sub
        MsgBox("Invalid Entry")
        eventArgs.Cancel = True
        eventArgs.Cancel = eventArgs.Cancel
        A = Nothing
    End Sub

    Private Sub Text44_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text44.TextChanged
        On Error Resume Next
        ' While Text44 is blank, Command7 joins the tab order and Text45 is reset to "0".
        If Text44.Text.Trim() = "" Then
            Command7.TabStop = True
        Else
            Command7.TabStop = False
        End If

        If Text44.Text.Trim() = "" Then Text45.Text = "0"
    End Sub
End Class
