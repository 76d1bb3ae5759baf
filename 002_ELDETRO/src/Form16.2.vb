' Holds part of the Form16 account master form: a grid of investment salesmen assigned to a
' company, the check box and key handlers, and the Command1 accept/modify save flow. A salesman is
' picked in investmentSalesmanText, checked against Party into investmentSalesmanCode, then moved
' into investmentSalesmanGrid by BindSelectedInvestmentSalesmen, which clears both boxes again.
' LoadInvestmentSalesmanAssignments fills the grid from CompanyInvestmentSalesman for the code in
' Text1. SaveInvestmentSalesmanAssignments writes it back from Command1_Click after RK_PartyAdd.
' Both apply only when TxtgroupNo is 2 and checkSupplier is unchecked. The isPartyLoading and
' skipText1RegistrationSave flags are shared form state, set by the Begin/End method pairs.
Option Strict Off
Option Explicit On

Imports ADODB
Imports PmsGuidSource

Imports ELDETRO.GlobalModule_Code
Imports ELDETRO.pms
Imports ELDETRO.KbModCommonForAll
Imports ELDETRO.Sk_ModSelection
Imports Newtonsoft.Json
Imports ELDETRO.Sk_PmsPartyModificationModel
Imports System.Drawing.Bitmap
Partial Friend Class Form16
	Inherits System.Windows.Forms.Form
    Public WithEvents txtPartyRankId As System.Windows.Forms.TextBox
    Public WithEvents txtPartyOrgId As System.Windows.Forms.TextBox
    Public WithEvents txtPartytServRetId As System.Windows.Forms.TextBox
    Public WithEvents txtShowDealingWithParty As System.Windows.Forms.TextBox
    Public WithEvents cbShowWhileDealingWithParty As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Sets the form-wide isPartyLoading flag. Each call should be matched by EndPartyLoad, or the
    ''' flag stays True. Command1_Click sets the same flag directly around PartyLoad.
    ''' </summary>
    Public Sub BeginPartyLoad()
        isPartyLoading = True
    End Sub
    Public Sub EndPartyLoad()
        isPartyLoading = False
    End Sub
    ''' <summary>
    ''' Sets skipText1RegistrationSave until EndText1Navigation clears it. The two calls must be
    ''' paired in the same way as the party load pair.
    ''' </summary>
    Public Sub BeginText1Navigation()
        skipText1RegistrationSave = True
    End Sub
    Public Sub EndText1Navigation()
        skipText1RegistrationSave = False
    End Sub
    ''' <summary>
    ''' Returns a constant False, so every caller treats the biometric button as disabled.
    ''' </summary>
    Private Function IsBiometricButtonEnabled() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Lists the distinct names of Party rows with Accounttype 30 in the multi-selection window. If
    ''' the box is not empty afterwards, Sk_MultiStrvalidate checks the names against Party.Pname
    ''' and fills investmentSalesmanCode with the matching Pcode values. Only on success are the
    ''' pairs moved into the grid.
    ''' </summary>
    Private Sub OpenInvestmentSalesmanMultiSelection()
        Dim SearchQry As String

        SearchQry = "Select Distinct Party.Pname As B From Party Where Accounttype=30 Order By Party.Pname"

        Sk_MultiSelectionwindow(investmentSalesmanText, SearchQry, "SALESMAN NAME", G_Con, investmentSalesmanText, Nothing)
        If String.Equals(investmentSalesmanText.Text.Trim(), "") = False AndAlso
           Sk_MultiStrvalidate(investmentSalesmanText, investmentSalesmanCode, "Pcode", "Pname", "Party", G_Con) Then
            BindSelectedInvestmentSalesmen()
        End If
    End Sub
    Private Sub InvestmentSalesmanText_DoubleClick(sender As Object, e As EventArgs) Handles investmentSalesmanText.DoubleClick
        OpenInvestmentSalesmanMultiSelection()
    End Sub
    Private Sub InvestmentSalesmanText_KeyDown(sender As Object, e As KeyEventArgs) Handles investmentSalesmanText.KeyDown
        ' Only Enter is handled here. Suppressing the key press keeps it from reaching the text
        ' box.
        If e.KeyCode <> Keys.Enter Then Exit Sub

        e.SuppressKeyPress = True

        ' An empty or unvalidated entry opens the selection window first. The second validation
        ' below is needed because the window may have changed the text. If the window already
        ' bound the salesmen, the text is cleared and the check below skips, so nothing is added
        ' twice.
        If String.Equals(investmentSalesmanText.Text.Trim(), "") OrElse
           Not Sk_MultiStrvalidate(investmentSalesmanText, investmentSalesmanCode, "Pcode", "Pname", "Party", G_Con) Then
            OpenInvestmentSalesmanMultiSelection()
        End If
        If String.Equals(investmentSalesmanText.Text.Trim(), "") = False Then
            If Sk_MultiStrvalidate(investmentSalesmanText, investmentSalesmanCode, "Pcode", "Pname", "Party", G_Con) Then
                BindSelectedInvestmentSalesmen()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the names also clears the codes, so a stale code list can never be paired with new
    ''' names.
    ''' </summary>
    Private Sub InvestmentSalesmanText_TextChanged(sender As Object, e As EventArgs) Handles investmentSalesmanText.TextChanged
        If String.Equals(investmentSalesmanText.Text.Trim(), "") Then investmentSalesmanCode.Text = ""
    End Sub
    Private Sub InvestmentSalesmanText_Enter(sender As Object, e As EventArgs) Handles investmentSalesmanText.Enter
        investmentSalesmanText.SelectAll()
        investmentSalesmanText.BackColor = Color.Lime
    End Sub
    Private Sub InvestmentSalesmanText_Leave(sender As Object, e As EventArgs) Handles investmentSalesmanText.Leave
        ' Restores the pale yellow background (255, 255, 192) that replaces the Lime focus colour
        ' set on Enter.
        investmentSalesmanText.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Pairs names and codes by position. For example, "A, B" with "11,12" adds rows (A, 11) and
    ''' (B, 12). Because the bound is the smaller upper index, "A, B" with "11" adds only (A, 11).
    ''' An empty box splits into one empty entry, which the blank check then skips.
    ''' </summary>
    Private Sub BindSelectedInvestmentSalesmen()
        Dim salesmanNames() As String = Split(investmentSalesmanText.Text.Trim(), ",")
        Dim salesmanCodes() As String = Split(investmentSalesmanCode.Text.Trim(), ",")
        Dim upperBound As Integer = Math.Min(UBound(salesmanNames), UBound(salesmanCodes))
        Dim i As Integer
        Dim name As String
        Dim code As String

        For i = 0 To upperBound
            name = Trim(salesmanNames(i))
            code = Trim(salesmanCodes(i))
            ' Skips blank entries and any code that already has a row, so a salesman appears at
            ' most once.
            If name <> "" AndAlso code <> "" AndAlso InvestmentSalesmanIsNotBound(code) Then
                investmentSalesmanGrid.Rows.Add(name, code)
            End If
        Next i

        ' Empties both boxes and returns focus there, ready for the next entry.
        investmentSalesmanText.Text = ""
        investmentSalesmanCode.Text = ""
        investmentSalesmanText.Focus()
    End Sub
    ''' <summary>
    ''' Scans the rows linearly and compares the trimmed Pcode cell as text. The grid's placeholder
    ''' new row is ignored.
    ''' </summary>
    Private Function InvestmentSalesmanIsNotBound(salesmanCode As String) As Boolean
        For Each row As DataGridViewRow In investmentSalesmanGrid.Rows
            If Not row.IsNewRow AndAlso Trim(CStr(row.Cells("InvestmentSalesmanPcode").Value)) = salesmanCode Then
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' A RowIndex of -1 is the header and is ignored. Otherwise the row is moved back into the
    ''' entry boxes and removed from the grid. Pressing Enter then re-adds it after any change.
    ''' </summary>
    Private Sub InvestmentSalesmanGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles investmentSalesmanGrid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        investmentSalesmanText.Text = CStr(investmentSalesmanGrid.Rows(e.RowIndex).Cells("InvestmentSalesmanName").Value)
        investmentSalesmanCode.Text = CStr(investmentSalesmanGrid.Rows(e.RowIndex).Cells("InvestmentSalesmanPcode").Value)
        investmentSalesmanGrid.Rows.RemoveAt(e.RowIndex)
        investmentSalesmanText.Focus()
    End Sub
    Private Sub InvestmentSalesmanGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles investmentSalesmanGrid.KeyDown
        ' Only Delete with a current row does anything. Suppressing the key press keeps the grid
        ' from handling it as well.
        If e.KeyCode <> Keys.Delete OrElse investmentSalesmanGrid.CurrentRow Is Nothing Then Exit Sub

        investmentSalesmanGrid.Rows.Remove(investmentSalesmanGrid.CurrentRow)
        e.SuppressKeyPress = True
    End Sub
    Private Function IsInvestmentSalesmanAssignmentApplicable() As Boolean
        ' Returns False while either control is still Nothing, so calls made during form
        ' construction are harmless. Otherwise the panel applies only when the numeric value of
        ' TxtgroupNo is 2 and checkSupplier is unchecked.
        If TxtgroupNo Is Nothing OrElse checkSupplier Is Nothing Then Return False

        Return CDbl(Val(TxtgroupNo.Text)) = 2 AndAlso Not checkSupplier.Checked
    End Function
    Private Sub UpdateInvestmentSalesmanAssignmentVisibility()
        If investmentSalesmanPanel Is Nothing Then Exit Sub

        investmentSalesmanPanel.Visible = IsInvestmentSalesmanAssignmentApplicable()
    End Sub
    ''' <summary>
    ''' Resets the entry boxes and grid on every load, so a previously shown party's salesmen never
    ''' carry over. It then exits early when assignment does not apply.
    ''' </summary>
    Private Sub LoadInvestmentSalesmanAssignments()
        If investmentSalesmanGrid Is Nothing Then Exit Sub

        investmentSalesmanText.Text = ""
        investmentSalesmanCode.Text = ""
        investmentSalesmanGrid.Rows.Clear()
        UpdateInvestmentSalesmanAssignmentVisibility()

        If Not IsInvestmentSalesmanAssignmentApplicable() Then Exit Sub

        ' Val of an empty or non-numeric Text1 gives 0, which ends the load without a query. The
        ' integer is concatenated into the SQL, and the rows come back ordered by salesman name.
        Dim companyPcode As Integer = Val(Text1.Text)
        If companyPcode <= 0 Then Exit Sub

        Dim assignmentTbl As DataTable
        assignmentTbl = pmsFillDataTable("SELECT Party.Pname, CompanyInvestmentSalesman.SalesmanPcode " &
                                         "FROM CompanyInvestmentSalesman INNER JOIN Party ON CompanyInvestmentSalesman.SalesmanPcode=Party.Pcode " &
                                         "WHERE CompanyInvestmentSalesman.CompanyPcode=" & companyPcode & " ORDER BY Party.Pname",
                                         ADOStrcnn)

        For Each salesmanRow As DataRow In assignmentTbl.Rows
            investmentSalesmanGrid.Rows.Add(CStr(salesmanRow("Pname")), CStr(salesmanRow("SalesmanPcode")))
        Next
    End Sub
    ''' <summary>
    ''' Replaces all assignments for the company: it deletes every existing row for the code, then
    ''' inserts one row per grid entry. When the panel does not apply or the Text1 value is not
    ''' positive, it returns without touching the table.
    ''' </summary>
    Private Sub SaveInvestmentSalesmanAssignments()
        If investmentSalesmanGrid Is Nothing Then Exit Sub

        UpdateInvestmentSalesmanAssignmentVisibility()
        If Not IsInvestmentSalesmanAssignmentApplicable() Then Exit Sub

        Dim companyPcode As Integer = Val(Text1.Text)
        If companyPcode <= 0 Then Exit Sub

        Using assignmentConn As New OleDb.OleDbConnection(ADOStrcnn)
            assignmentConn.Open()
            ' Every command must be given this transaction. The delete and the inserts then commit
            ' together, or none of them do.
            Dim assignmentTran As OleDb.OleDbTransaction = assignmentConn.BeginTransaction()

            Try
                Using deleteCmd As New OleDb.OleDbCommand("DELETE FROM CompanyInvestmentSalesman WHERE CompanyPcode=?", assignmentConn, assignmentTran)
                    deleteCmd.Parameters.Add("@CompanyPcode", OleDb.OleDbType.Integer).Value = companyPcode
                    deleteCmd.ExecuteNonQuery()
                End Using

                For Each assignmentRow As DataGridViewRow In investmentSalesmanGrid.Rows
                    If assignmentRow.IsNewRow Then Continue For

                    ' A missing or non-numeric Pcode cell gives 0 and is skipped instead of being
                    ' inserted.
                    Dim salesmanPcode As Integer = Val(assignmentRow.Cells("InvestmentSalesmanPcode").Value)
                    If salesmanPcode <= 0 Then Continue For

                    Using insertCmd As New OleDb.OleDbCommand("INSERT INTO CompanyInvestmentSalesman (CompanyPcode, SalesmanPcode) VALUES (?, ?)", assignmentConn, assignmentTran)
                        insertCmd.Parameters.Add("@CompanyPcode", OleDb.OleDbType.Integer).Value = companyPcode
                        insertCmd.Parameters.Add("@SalesmanPcode", OleDb.OleDbType.Integer).Value = salesmanPcode
                        insertCmd.ExecuteNonQuery()
                    End Using
                Next

                assignmentTran.Commit()
            Catch
                assignmentTran.Rollback()
                Throw
            End Try
        End Using
    End Sub
	''' <summary>
	''' Unchecking is refused while DgParty has bill-wise rows. The box is re-checked, which raises
	''' this handler again in the checked state and locks Text17 and Text30. Unchecking hides Frame5
	''' and unlocks both fields, and checking does the reverse.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        On Error Resume Next
		If Check1.CheckState = 0 Then
            If DgParty.Rows.Count > 0 Then
                MsgBox("Please Delete The Opening Balance Bill Wise Detail")
                Check1.CheckState = 1
                TxtType.Focus()
                Exit Sub
            End If
			Frame5.Visible = False
			Text17.ReadOnly = False
			Text30.ReadOnly = False
		Else
			Text17.ReadOnly = True
			Text30.ReadOnly = True
			Frame5.Visible = True
		End If
	End Sub
	
	''' <summary>
	''' Space checks the box, Shift+PageDown goes to TxtBillingOn, Shift+PageUp goes to Text1, and
	''' Up sends Shift+Tab. After those, every key falls through to the focus rule below. Focus goes
	''' to TxtType when Frame5 is visible or the box is checked, and to Command1 otherwise.
	''' </summary>
	Private Sub Check1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Space Then
            Check1.Checked = True
        End If
		If KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift Then
			TxtBillingOn.Focus()
		End If
		If KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift Then
			Text1.Focus()
		End If
		If KeyCode = System.Windows.Forms.Keys.Up Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
		
		If Frame5.Visible = True Then
            TxtType.Focus()
			Exit Sub
		End If
		If Check1.Checked = True Then
			TxtType.Focus()
		Else
			Command1.Focus()
		End If
	End Sub
	
	Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' KeyAscii 13 is Enter. It skips to the bill-wise fields when Frame5 is showing, and
        ' otherwise to the save button.
        If KeyAscii = 13 Then
            If Frame5.Visible = True Then
                TxtType.Focus()
                Exit Sub
            End If
            Command1.Focus()
        End If
	End Sub
    Private Sub checkSupplier_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles checkSupplier.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    ''' <summary>
    ''' Switching supplier status can change whether the salesman panel applies, so visibility is
    ''' re-evaluated at once.
    ''' </summary>
    Private Sub checkSupplier_CheckedChanged(sender As Object, e As EventArgs) Handles checkSupplier.CheckedChanged
        UpdateInvestmentSalesmanAssignmentVisibility()
    End Sub
    Private Sub ChkUinNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkUinNo.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    ''' <summary>
    ''' Returns 2, which makes Command1_Click abort, only in Modify mode with IsUpdate 1 when
    ''' FindAccountPNo finds the Text1 number. In every other case no value is assigned, so the
    ''' late-bound result is Nothing and reads as 0 in the caller.
    ''' </summary>
    Function PartynoNotUpdated(ByVal Frm As Object, Optional IsUpdate As Integer = 1)
        On Error Resume Next
        Dim mm As Integer, rr As Integer
        If Frm.Command1.Text = "&Modify" And IsUpdate = 1 Then
            rr = Val(Frm.Text1.Text)
            mm = 0
            mm = FindAccountPNo(rr)
            If mm > 0 Then
                Frm.Text1.Focus
                PartynoNotUpdated = 2
            End If
        Else
            mm = 0
            rr = 0
        End If
    End Function
    ''' <summary>
    ''' The flow is: GSTIN check for the two sundry account types, opening G_con1 if needed,
    ''' validation, confirmation, a chain of RK_ save routines, and then either handing the new
    ''' party back and closing or resetting the form.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If Combo2.Text.Trim = "PARTY(Sundry Deb)" Or Combo2.Text.Trim = "COMPANY(Sundry Cre)" Then
            Dim result As Boolean = checkGSTIN()
            If result = False Then
                Text14.Focus()
                Exit Sub
            End If

        End If
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        Dim checkvalidate As Integer
        Dim ComapnyName As String, pp As Integer, z As String, HelpBar As String
        Dim Action_Renamed As String
        Dim logListBeforUpdate As New List(Of PmsUtl.UserLogModel)
        Dim OldActionDesc As String = String.Empty
        ' The Parameter2 row CLOSEOPENINGNOTEDIT with value 1 selects PartynoNotUpdated instead of
        ' PartyCheck as the validator. A result of 2 from either one cancels the save before any
        ' prompt.
        Mytable3.Index = "party1"

        Dim Dt As New System.Data.DataTable
        Dim StrEdit As String = String.Empty
        StrEdit = "Select * From Parameter2 Where Ucase(fieldName1) ='CLOSEOPENINGNOTEDIT' And FieldValue1=1"
        Dt = pmsFillDataTable(StrEdit, ADOStrcnn)
        Dim DtrowsT = Dt.Rows.Count
        Dim cmd = New OleDb.OleDbCommand(StrEdit, G_OleCon)
        cmd.ExecuteNonQuery()
        If DtrowsT > 0 Then
            checkvalidate = PartynoNotUpdated(Me)
        Else
            checkvalidate = PartyCheck(Me, 0)
        End If
        If checkvalidate = 2 Then Exit Sub
        Dim PrtyName1 As String = String.Empty, PrtyCode As Integer = 0
        PrtyName1 = Text2.Text
        PrtyCode = Val(Text1.Text)
        Action_Renamed = 36
        HelpBar = Command1.Text.Trim
        ' Mid from position 2 drops the accelerator ampersand. "&Accept" gives a prompt of four
        ' spaces, "Accept !!! ", a carriage return, and "Are You Sure ?". Style 36 is Yes/No
        ' buttons (4) plus a question icon (32), and only vbYes continues.
        ComapnyName = Space(4) & Mid(HelpBar, 2, HelpBar.Length) & " !!! " & vbCr & "Are You Sure ?"
        pp = MsgBox(ComapnyName, Action_Renamed)
        Dim tbl As New DataTable
        If pp = vbYes Then
            ' The user log is keyed by party name for a new entry and by party number for a
            ' modification.
            If Command1.Text = "&Accept" Then
                z = Text2.Text
            Else
                z = Text1.Text
            End If
            ' RK_PartyAdd runs before the detail saves. SaveInvestmentSalesmanAssignments and the
            ' other routines use the party number in Text1.
            RK_PartyAdd(Me)
            WriteUserlog_Thread(IIf(Command1.Text.Replace("&", "") = "Accept", "Account Master Entry", "Account Master Edit"), z, "ACCOUNT", Math.Abs(Val(Text17.Text) - Val(Text30.Text)), Val(Text17.Text), Val(Text30.Text), "", "", logListBeforUpdate, IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2), 0)
            RK_OpeningBalanceAdd(Me)
            RK_PartyDetailAdd(Me)
            RK_PartywiseProductRate(Me)
            RK_ProductwiseGroupWiseTaxPlan(Me)
            RK_CompanyForProduct(Me)
            SaveInvestmentSalesmanAssignments()
            RK_ExtraAdjDetail(Me)
            RK_OperatorWiseCreditLimit(Me)
            ' The activity code is ADD for Accept and Mod for Modify. A status of "Dis Continue"
            ' overrides both with DEL.
            If Command1.Text = "&Accept" Then
                OldActionDesc = "ADD"
            Else
                OldActionDesc = "Mod"
            End If
            If TxtStatus.Text.Trim = "Dis Continue" Then
                OldActionDesc = "DEL"
            End If


            pmsComputerPartyActivity(Val(Text1.Text), OldActionDesc)
            ' The credit detail grid is saved here unless Sk_ShouldSkipPartyCreditMainSave reports
            ' it should be skipped. In that case only the instant-save state is reset.
            If Sk_ShouldSkipPartyCreditMainSave(Val(Text1.Text)) = False Then
                Sk_AcceptPartyCrdetail(Val(Text1.Text), Sk_FrmPartyCreditdetail.MSHFlexGrid1)
            Else
                Sk_ResetPartyCreditInstantSave()
            End If
            NewPartyNameFromMasterCalling = ""
            NewPartyNameRplInOutFromMasterCalling = ""
            ' When PartyCre is 1, the name and code are published through the
            ' NewParty...FromMasterCalling globals, for example "name   code". PartyCre is then
            ' reset, focus goes back to globalPartyCtr, that reference is cleared, and the form
            ' closes.
            If PartyCre = 1 Then
                NewPartyNameFromMasterCalling = PrtyName1 & "   " & Val(PrtyCode)
                NewPartyNameRplInOutFromMasterCalling = PrtyName1
                NewPartyCodeFromMasterCalling = Val(PrtyCode)
                PartyCre = 0

                Dim ichk As Integer = 0
                While ichk < 11
                    Dim xpcode As Integer
                    xpcode = "Select pcode from party where pcode=" & Val(PrtyCode)
                    tbl = pmsFillDataTable(xpcode, ADOStrcnn)
                    If tbl.Rows.Count > 0 Then
                        ichk = ichk + 1
                    Else
                        Exit While
                    End If
                End While
                globalPartyCtr.Focus()
                globalPartyCtr = Nothing
                Me.Close()
            Else
                ' After an Accept, the form and both grids are cleared and PartyLoad runs with
                ' isPartyLoading set. The next entry therefore starts blank at Text2. After a
                ' Modify, focus returns to Text1 for the next number.
                If Command1.Text = "&Accept" Then
                    rKPartyClear(Me)
                    DgParty.Rows.Clear()
                    If investmentSalesmanGrid IsNot Nothing Then investmentSalesmanGrid.Rows.Clear()
                    isPartyLoading = True
                    PartyLoad(Me)
                    isPartyLoading = False

                    Text2.Focus()

                ElseIf Command1.Text = "&Modify" Then
                    Text1.Focus()
                End If
            End If
            ' Runs after every confirmed save, whichever branch above was taken.
            getNewPartyRow()

        End If
        ' Clears the shared common.mm and common.rr values on every exit past validation,
        ' including when the user answers No.
        common.mm = Nothing
        common.rr = Nothing
        z = Nothing
        pp = Nothing
        ComapnyName = Nothing
        Action_Renamed = Nothing
        HelpBar = Nothing
        checkvalidate = Nothing
        tbl = Nothing
        PrtyName1 = Nothing
        PrtyCode = Nothing

    End Sub
	
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' Integer division by &H10000 shifts the modifier bits down: Shift gives 1, Ctrl gives 2
		' and Alt gives 4. A result of 0 means PageUp was pressed with no modifier.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Prior And Shift = 0 Then
            Command3.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
        ' Escape returns to the first field of the current tab: Text1, Text19 or
        ' TxtPartyWiseProduct for tabs 0, 1 and 2.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If General.SelectedIndex = 0 Then
                Text1.Focus()
            ElseIf General.SelectedIndex = 1 Then
                Text19.Focus()
            ElseIf General.SelectedIndex = 2 Then
                TxtPartyWiseProduct.Focus()
            End If
        End If
	End Sub
	
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' The button's caption decides its action: "BRO&amp;WSE" opens the picture picker, and
	''' "R&amp;EMOVE" clears both images.
	''' </summary>
	Private Sub Command17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command17.Click
        On Error Resume Next
        Dim Mybn1 As String = String.Empty
        Dim Mybn As String = String.Empty
        Mybn = "BRO&WSE"
        Mybn1 = "R&EMOVE"


        If Command17.Text = Mybn Then
            Picture1_DoubleClick(Picture1, New System.EventArgs())
        ElseIf Command17.Text = Mybn1 Then
            Picture1.BackgroundImageLayout = ImageLayout.None
            Picture1.BackgroundImage = Nothing
            Image3.Image = Nothing
            ' In Modify mode with a stored image name, the name is copied into TxtRemoveFileName,
            ' provided that box already holds text.
            If Command1.Text = "&Modify" Then
                If Text53.Text.Trim <> "" Then
                    If TxtRemoveFileName.Text.Trim.Length > 0 Then
                        TxtRemoveFileName.Text = Text53.Text
                    End If
                End If
            End If
            If Val(Picture1.BackgroundImage) = 0 Then
                Text53.Text = ""
            End If
            If Val(Image3.Image) = 0 Then
                Text53.Text = ""
            End If
            ' After a removal Image3 is empty, so the caption returns to "BRO&WSE".
            If IsNothing(Image3.Image) Then
                Command17.Text = Mybn
            Else
                Command17.Text = Mybn1
            End If

        End If
        Mybn1 = Nothing
        Mybn = Nothing

    End Sub
	
    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter, Command5.Enter, Command6.Enter, Command7.Enter, Command8.Enter, Command9.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command1.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    ''' <summary>
    ''' Shares one handler across six buttons by casting the sender. It restores the Lime colour
    ''' that the Enter handler replaced with Red.
    ''' </summary>
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave, Command5.Leave, Command6.Leave, Command7.Leave, Command8.Leave, Command9.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Lime
    End Sub
End Class
