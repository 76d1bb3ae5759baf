' Handles the header fields of a sale invoice: bill series (Combo17), salesman (Combo18), party
' (Combo19), rate type (Combo25) and cash/credit (Combo9). Leaving the series combo looks the
' series up in pms.Mytable341 through its BillSeries1 index, can check and renumber the invoice in
' Text5 through pmsessgb, and then resets the date and the cash/credit default. The salesman and
' party lists show each entry as "name code", and their Validating handlers read the code after
' the last space to seek pms.Mytable3 through its party1 index. Most handlers run under On Error
' Resume Next, so a failing statement is skipped and the next one runs. Each Validating handler
' except Combo17's first lets the form close without checks when isFormClosing is set.
Imports VB = Microsoft.VisualBasic
Imports GlobalVariable
Imports pmsCommon4vbnet
Imports System.Data.OleDb
Imports DateFormatDll
Imports pmsEssGbNet
Imports Microsoft.Vbe.Interop
Imports pmsCommonNet4v2
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary

Partial Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shown beside Text18 by the Combo9 handlers only when the payment type is not cash.
    ''' </summary>
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Combo17_Leave stops early when Text5 matches this box and this box contains the selected
    ''' series text.
    ''' </summary>
    Public WithEvents txtTmpInv As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Any non-blank text here makes Combo17_Leave skip the whole invoice-number check and
    ''' renumbering block.
    ''' </summary>
    Public WithEvents lblDrillDown As System.Windows.Forms.Label

    ''' <summary>
    ''' Runs when the bill series combo loses focus. It finds the series, reads its invoice type and
    ''' size, decides whether the invoice number in Text5 must be checked and regenerated, then
    ''' resets the date, rate type and cash/credit defaults.
    ''' </summary>
    Public Sub Combo17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo17.Leave
        On Error Resume Next

        ' A form AccessibleDescription of "1" turns this handler off; Combo17_Validating tests the
        ' same flag.
        If AccessibleDescription = "1" Then Exit Sub

        If Combo17.Items.Count = 0 Then Exit Sub
100:    Dim serSize As Integer
        Dim invTyp As String = ""
        Dim bil As String
        Dim serNo As Integer
        Dim call5 As String
        Dim aq As String

        Dim chlnNo2 As String
200:    bil = Combo17.Text
300:    pms.Mytable341.Index = "BillSeries1"
400:    pms.Mytable341.Seek("=", bil)
500:    If (pms.Mytable341.NoMatch = False) Then
600:        serSize = pms.Mytable341.Fields("SeriesSize").Value + 1
            ' The invoice type and godown lookup come only from a found series; with no match
            ' invTyp stays blank, which later hides the BOS label.
            invTyp = pms.Mytable341.Fields("invoicetype").Value
            getBillSeriesWiseGodown()
        Else
700:        serSize = 1
        End If


        ' A product name pending from the master form sends focus to TextPrd before any
        ' renumbering, so the series lookup above has run but the invoice number is untouched.
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Focus()
            Exit Sub
        End If

        ' Avoids renumbering an invoice that is already current, e.g. series "A" with both Text5
        ' and txtTmpInv holding "A/15" exits here.
        If Text5.Text.Trim = txtTmpInv.Text.Trim And txtTmpInv.Text.Trim.Contains(CStr(Combo17.SelectedItem)) = True Then Exit Sub
        ' While a new tax, godown or party is pending from its master form, the current number is
        ' left alone.
        If NewTaxNameCre = 1 Or (NewGodownNameFromMasterCalling <> "") Or PartyCre = 1 Then Exit Sub
        pms.Mytable341.Index = "BillSeries1"

        ' Invoice type "2" marks the series with a "BOS" label; any other type, or an unknown
        ' series, hides and clears it.
        If (invTyp = "2") Then
            LabelShow(39).Visible = True
            LabelShow(39).Text = "BOS"
        Else
            LabelShow(39).Visible = False
            LabelShow(39).Text = ""
        End If

        Dim wono As Short
        chlnNo2 = "Invno"
        serNo = serSize
        call5 = "Sale"
        aq = bil


        chlnNo2 = "Invno"
        serNo = serSize
        call5 = "Sale"
        aq = bil

        SK_CheckMultiStrSnoDAOForSale(Text5, Text78, "invno", "", "sale", pms.Db, Me.Handle.ToInt32)
        ' Val turns non-numeric text into 0; under On Error Resume Next a value too large for
        ' Short skips the assignment and wono stays 0.
        wono = Val(Text20.Text)

        'LINE ADDED ON 12TH SEP 2013 FOR CHECKING INVNO AFTER IT IS BEING CHANGED IN COMBO
        If Combo17.Visible = True Then
            ' When the shown number no longer contains the series text, invnoRun is cleared so a
            ' new number is made below, e.g. Text5 "A/15" after switching the series to "B".
            If Text5.Text.Trim <> "" Then
                If Text5.Text.Contains(Combo17.Text) = False Then
                    invnoRun = False
                End If
            End If
        End If

        ' Numbers are checked and regenerated only outside drill-down mode.
        If lblDrillDown.Text.Trim = "" Then
            If invnoRun = False Then
                ' A blank result means the number is free, and "duplicate" in any case is
                ' tolerated; any other text is shown to the user, focus returns to Text5 and no
                ' new number is generated.
                Dim chkSerRejRes As String = pmsessgb.pmsRejectSale1(Text78.Text, Combo17.Text, Me.Handle.ToInt32, 1, Text5.Text.Trim)
                If chkSerRejRes.Trim <> "" Then
                    If chkSerRejRes.ToLowerInvariant <> "duplicate" Then
                        MsgBox(chkSerRejRes, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Sale In Use")
                        Text5.Focus()
                        Exit Sub
                    End If
                End If
                ' DM_RejectSale takes the same arguments as the check above, then the numbering
                ' call receives Text5, the series, the date still in Text6 and wono; Text6 is
                ' reset to today only afterwards.
                pmsessgb.DM_RejectSale(Text78.Text, Combo17.Text, Me.Handle.ToInt32, 1, Text5.Text.Trim)
                pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(Text5, Combo17.Text, Text6.Text, Text78.Text, wono, Me.Handle.ToInt32, False)
            Else
                ' A set invnoRun flag is used up here, so the next leave does renumber.
                invnoRun = False
            End If
        End If

        ' The date is set only after numbering, so numbering saw the previous date in Text6.
        Text6.Text = VB.Format(Today, "dd/MM/yyyy")

        Combo25.Text = ""
        ' The defaultcashcredit setting picks the payment type, and pmsKhusiEnt then forces Credit
        ' regardless.
        If pms.Mytable328.Fields("defaultcashcredit").Value = True Then
            Combo9.Text = "Cash"
        Else
            Combo9.Text = "Credit"
        End If


        If pmsKhusiEnt = True Then
            Combo9.Text = "Credit"
        End If
        ' Reached only when none of the early exits above were taken.
        ISPRODALTER = True

    End Sub
    ''' <summary>
    ''' Keeps focus on the series combo when it is blank while visible, not found in Mytable341, or
    ''' found with a billtype other than "SALE". The local Cancel only mirrors eventArgs.Cancel,
    ''' which is what the form reads.
    ''' </summary>
    Private Sub Combo17_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo17.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim lstrix As String
        On Error Resume Next

        If AccessibleDescription = "1" Then eventArgs.Cancel = False : Exit Sub

        If isFormClosing = True Then
            Cancel = False
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' A blank visible combo sets Cancel and shows the message, then execution continues and
        ' ends at the blank-text exit below.
        If Combo17.Items.Count = 0 Then Exit Sub
        If Combo17.Visible = True Then
            If Trim(Combo17.Text) = "" Then
                MsgBox("Sorry!" & vbCrLf & "Bill Series is required!" & vbCrLf & "You can not create invoice without Bill Series!", MsgBoxStyle.Critical, "Bill Series")
                Combo17.Focus()
                Combo17.DroppedDown = True
                Combo17.SelectAll()
                Cancel = True
                eventArgs.Cancel = Cancel
            End If
        End If
        pms.Mytable341.Index = "billseries1"
        lstrix = Combo17.Text.Trim
        If lstrix = "" Then Exit Sub
        pms.Mytable341.Seek("=", lstrix)
        If pms.Mytable341.NoMatch = True Then
            MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
            Cancel = True
            eventArgs.Cancel = Cancel
        Else

            ' The empty Then branch means only a "SALE" billtype passes; any other value is
            ' rejected with the same message as a missing series.
            If pms.Mytable341.Fields("billtype").Value = "SALE" Then
            Else
                MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
                Cancel = True
                eventArgs.Cancel = Cancel
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the salesman combo from the cached PartyTableAll rows with accounttype 30 and
    ''' StaffPerson 2 or 0, puts a blank row first, and may preselect the logged-in operator's
    ''' salesman.
    ''' </summary>
    Private Sub Combo18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo18.Enter
        On Error Resume Next
        Dim constrn As String

        ' After a party is created from the master form, the cache is emptied and reloaded so the
        ' new party appears in the list.
        If NewPartyNameFromMasterCalling <> "" Then
            PartyCre = 0
            PartyTableAll.Rows.Clear()
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        End If

        Dim dtb As DataTable = New DataTable()
        If PartyTableAll.Rows.Count = 0 Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        End If
        ' Used here only to compare counts with the list; the rows bound below come from a
        ' separate Select with the same filter.
        dtb = pmsReturnDataFromDatatable(PartyTableAll, " accounttype=30 and StaffPerson in(2,0) ", "pname")

        ' The list holds one extra blank row, so 10 items against 9 matching parties keeps the
        ' list, while 12 parties rebuilds it.
        If Combo18.Items.Count - 1 <> dtb.Rows.Count Or NewPartyNameFromMasterCalling <> "" Then

            Combo18.DataSource = Nothing
            Dim dTable As DataTable = New DataTable()
            dTable.Columns.Add("pcode")
            dTable.Columns.Add("rec")
            Dim dRow1 As DataRow

            If PartyTableAll.Rows.Count > 0 Then
                Dim mySelectedRows() As DataRow = PartyTableAll.Select("accounttype=30 and StaffPerson in(2,0)")
                For UI As Integer = 0 To mySelectedRows.Length - 1
                    dRow1 = dTable.NewRow()
                    ' The code goes last, after spaces, so Combo18_Validating can read it back
                    ' from the text after the last space.
                    dRow1("rec") = mySelectedRows(UI).Item("pname") & "   " & mySelectedRows(UI).Item("pcode").ToString.Trim
                    dRow1("pcode") = mySelectedRows(UI).Item("pcode")
                    dTable.Rows.Add(dRow1)
                Next
            End If

            ' A blank row with pcode 0 at index 0 lets the user leave the salesman empty.
            dRow1 = dTable.NewRow()
            dRow1("pcode") = 0
            dRow1("rec") = ""
            dTable.Rows.InsertAt(dRow1, 0)

            Combo18.DataSource = dTable
            Combo18.DisplayMember = "REC"
            Combo18.ValueMember = "pcode"

        End If
        Dim itmnm As String

        ' With salespersonshow set to 2, an empty salesman defaults to the party whose pcode is
        ' stored for the login operator.
        If (pms.Mytable328.Fields("salespersonshow").Value = 2) Then

            If Combo18.Items.Count > 0 Then


                If Combo18.Text = "" Then
                    dtb.Clear()
                    dtb.Dispose()
                    dtb = New DataTable()
                    ' Single quotes in the login name are doubled before it is put into the SQL
                    ' text.
                    constrn = "select pcode from operator where username='" & Replace(LoginOperator, "'", "''") & "'"
                    dtb = pmsFillDataTable(constrn, ADOStrcnn)
                    Dim ops As Integer = 0
                    If dtb.Rows.Count > 0 Then
                        ' With no operator row ops stays 0, and the later lookup searches for
                        ' pcode 0.
                        ops = Val(dtb.Rows(0).Item("pcode").ToString)
                    End If

                    dtb.Clear()
                    dtb.Dispose()
                    dtb = New DataTable()


                    dtb = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & ops.ToString, "")


                    If dtb.Rows.Count > 0 Then
                        itmnm = ""
                        itmnm = dtb.Rows(0).Item("pname").ToString & "  " & dtb.Rows(0).Item("pcode").ToString.Trim
                        ' The selection is made by value, so it works only when that pcode is in
                        ' the bound list.
                        Combo18.SelectedValue = dtb.Rows(0).Item("pcode").ToString.Trim
                    End If

                End If

            End If

        End If


        dtb.Clear()
        dtb.Dispose()
        dtb = Nothing

        ' A newly created party is selected by its code, and the pending master values are cleared
        ' so the next entry does not reload again.
        If NewPartyNameFromMasterCalling <> "" Then
            Combo18.SelectedValue = NewPartyCodeFromMasterCalling
        End If
        NewPartyNameFromMasterCalling = ""
        NewPartyNameRplInOutFromMasterCalling = ""
        NewPartyCodeFromMasterCalling = ""

        ' In VB comparing a string with Nothing treats Nothing as empty, so the list drops down
        ' only when AccessibleName is empty or Nothing.
        If Combo18.AccessibleName <> Nothing Then
            If Combo18.AccessibleName = "" Then Combo18.DroppedDown = True
        Else
            Combo18.DroppedDown = True
        End If


        Dim k3 As Integer
        ' A loop that runs once so Exit For can stop early; in Accept mode a blank salesman gets
        ' the first real entry at index 1, after the blank row.
        For k3 = 0 To 0
            If Command2.Text = "&Accept" Then
                If Combo18.Text.Trim = "" Then
                    If Combo18.Items.Count > 1 Then
                        Combo18.SelectedIndex = 1
                    End If
                    Exit For
                End If
            End If
        Next

        ' dmShowSalesManAlways(False) can force the list open even when AccessibleName kept it
        ' closed.
        If dmShowSalesManAlways(False) = True Then
            Combo18.DroppedDown = True
        End If
    End Sub


    ''' <summary>
    ''' With salespersonshow set to 2, PageDown (Keys.Next) validates Text23 and clicks Command1.
    ''' Insert clicks Command8, and Ctrl+Alt+C asks dmShowSalesManAlways(True) whether to open the
    ''' list.
    ''' </summary>
    Private Sub Combo18_KeyDown(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Combo18.KeyDown
        On Error Resume Next

        If (pms.Mytable328.Fields("salespersonshow").Value = 2) Then

            If e.KeyCode = Keys.Next Then
                Text23_Validating(Text23, New System.ComponentModel.CancelEventArgs(False))
                Command1.PerformClick()
            End If

        End If

        If e.KeyCode = Keys.Insert Then
            Command8.PerformClick()
        End If

        If e.Alt And e.Control And e.KeyCode = Keys.C Then
            If dmShowSalesManAlways(True) = True Then
                Combo18.DroppedDown = True
            End If
        End If
    End Sub

    Private Sub Combo18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo18.KeyPress
        On Error Resume Next
        ' Each key passes through KeyValidateSpecialChar, whose result replaces the typed
        ' character, before KeyF handles it.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        KeyF(eventArgs)
    End Sub


    ''' <summary>
    ''' Accepts a blank salesman; otherwise the code after the last space must exist in Mytable3.
    ''' </summary>
    Private Sub Combo18_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo18.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If isFormClosing = True Then
            Cancel = False
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        Dim strsplit As String
        Dim slch As Integer
        Dim compval As Integer
        pms.Mytable3.Index = "party1"
        strsplit = Combo18.Text.Trim
        If strsplit = "" Then Exit Sub


        ' For "RAM KUMAR   105", LastIndexOf gives the last space and Substring returns "105", so
        ' 105 is sought. Text without a space gives index 0 and the whole text, and non-numeric
        ' text gives Val 0.
        slch = strsplit.LastIndexOf(" ") + 1
        compval = Val(strsplit.Substring(slch))
        pms.Mytable3.Seek("=", compval)


        If pms.Mytable3.NoMatch = True Then
            MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
            Cancel = True
            eventArgs.Cancel = Cancel
        End If
    End Sub
    ''' <summary>
    ''' Fills the party combo straight from the DAO database with accounttype 30 parties, then opens
    ''' the list.
    ''' </summary>
    Private Sub Combo19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo19.Enter
        On Error Resume Next

        Dim mRs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The fixed 30-character string pads short names with spaces and cuts longer ones, so
        ' codes line up, e.g. "RAM" plus 27 spaces then " 105".
        Dim Inv_ As Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString = New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(30)
        Dim ifu As Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString = New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(20)
        Dim DrName As String

        Dim pqr As Short


        pqr = 0

        mRs1 = pms.Db.OpenRecordset("select count (*) as pp from party where accounttype = 30 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        pqr = mRs1.Fields("pp").Value

        mRs1 = pms.Db.OpenRecordset("select party.*  from party where accounttype = 30 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' The list is rebuilt only when the item count differs; renamed parties with the same
        ' count keep the old text.
        If Combo19.Items.Count <> pqr Then

            Combo19.Items.Clear()

            If mRs1.RecordCount > 0 Then
                mRs1.MoveFirst()
            End If

            Do While mRs1.EOF = False
                DrName = ""
                Inv_.Value = mRs1.Fields("Pname").Value
                DrName = Inv_.Value
                DrName = DrName & " " & mRs1.Fields("pcode").Value.ToString.Trim
                Combo19.Items.Add((DrName))
                mRs1.MoveNext()

            Loop
        End If
        Combo19.DroppedDown = True
    End Sub

    Private Sub Combo19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo19.KeyPress
        On Error Resume Next
        ' Enter copies the trimmed choice into Text1, hides the combo and returns focus to Text1.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Combo19.Text <> "" Then
                Text1.Text = VB.LTrim(VB.RTrim(Combo19.Text))
            End If
            Combo19.Visible = False
            Text1.Focus()
        End If
    End Sub

    Private Sub Combo19_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo19.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If isFormClosing = True Then
            Cancel = False
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        Dim strsplit As String
        Dim slch As Integer
        Dim compval As Integer
        pms.Mytable3.Index = "party1"
        strsplit = Combo19.Text.Trim
        If strsplit = "" Then Exit Sub


        ' The padded name still ends with a space and the code, so the same last-space parse as
        ' Combo18 finds it.
        slch = strsplit.LastIndexOf(" ") + 1
        compval = Val(strsplit.Substring(slch))
        pms.Mytable3.Seek("=", compval)
        If pms.Mytable3.NoMatch = True Then
            MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
            Cancel = True
            eventArgs.Cancel = Cancel
        End If

    End Sub
    Private Sub Combo25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo25.Enter
        On Error Resume Next
        Combo25.DroppedDown = True
    End Sub

    Private Sub Combo25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo25.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        KeyF(eventArgs)
    End Sub


    ''' <summary>
    ''' Accepts the five rate names in any letter case; a blank entry cancels silently, and anything
    ''' else also shows a message.
    ''' </summary>
    Private Sub Combo25_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo25.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If isFormClosing = True Then
            Cancel = False
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        Dim lstrix As String = Combo25.Text.Trim.ToLower
        If LCase(lstrix) = "salerate" Then Exit Sub
        If LCase(lstrix) = "traderate" Then Exit Sub
        If LCase(lstrix) = "mrp" Then Exit Sub
        If LCase(lstrix) = "instrate" Then Exit Sub
        If LCase(lstrix) = "purchaserate" Then Exit Sub

        If lstrix = "" Then
            Cancel = True
            eventArgs.Cancel = Cancel
        Else
            MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
            Cancel = True
            eventArgs.Cancel = Cancel
        End If

    End Sub

    ''' <summary>
    ''' Cash hides the Text18 box and its label; any other text shows them and adds Text18 to the
    ''' tab order. SelectedIndexChanged repeats this so both typing and picking update the form.
    ''' </summary>
    Private Sub Combo9_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.TextChanged
        On Error Resume Next
        If Combo9.Text.Trim.ToUpper = "CASH" Then
            _Label1_1.Visible = False
            Text18.Visible = False
        Else
            _Label1_1.Visible = True
            Text18.Visible = True
            Text18.TabStop = True
        End If
        UpdateCurrencyBoxButtonVisibility()
    End Sub

    Private Sub Combo9_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.SelectedIndexChanged
        On Error Resume Next

        If Combo9.Text.Trim.ToUpper = "CASH" Then
            _Label1_1.Visible = False
            Text18.Visible = False
        Else
            _Label1_1.Visible = True
            Text18.Visible = True
            Text18.TabStop = True
        End If
        UpdateCurrencyBoxButtonVisibility()
    End Sub

    Private Sub Combo9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.Enter
        On Error Resume Next
        Combo9.DroppedDown = True

        If sectorId = 5 Or useBillSeriesForRetail = True Then
        End If


    End Sub

    Private Sub Combo9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo9.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        KeyF(eventArgs)
    End Sub


    ''' <summary>
    ''' Only "cash" or "credit" pass, ignoring case and outer spaces; blank cancels without a
    ''' message, and other text shows one.
    ''' </summary>
    Private Sub Combo9_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo9.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If isFormClosing = True Then
            Cancel = False
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        Dim lstrix As String = LCase(LTrim(RTrim(Combo9.Text)))
        If lstrix = LCase("credit") Then Exit Sub
        If lstrix = LCase("cash") Then Exit Sub

        If lstrix = "" Then
            Cancel = True
            eventArgs.Cancel = Cancel
        Else
            MsgBox("Invalid Entry", MsgBoxStyle.OkOnly)
            Cancel = True
            eventArgs.Cancel = Cancel
        End If
    End Sub
End Class
