' Event handlers and helpers for an account master form. They move focus between fields on Enter
' and Up-arrow, highlight the focused control, and open database-backed pick lists for transport,
' rank, organization and job status. Clicking the opening image swaps in a replacement picture if
' one exists, then starts an opening-data comparison when the company table links to old data. A
' one-time prompt records whether HQTR selection is mandatory. GST numbers are checked by pattern
' plus a check character. The rank box shares IsRankNameChanged with its TextChanged handler, so
' the picker can fill it but other edits are wiped.
Imports System.Text.RegularExpressions

Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

#Region "Opening and Update Settings"
    ''' <summary>
    ''' Runs two independent steps, each with its own Try. A failure in the image swap is silently
    ''' ignored and does not stop the opening comparison.
    ''' </summary>
    Private Sub pbOpng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbOpng.Click
        Try

            ' A pending "_main" picture replaces the current one. The displayed image is disposed
            ' first because Image.FromFile keeps its file open, and the delete and rename of
            ' partyopng.gif would fail while it is held.
            If System.IO.File.Exists(Application.StartupPath & "\impImg\partyopng_main.gif") Then
                pbOpng.Image.Dispose()
                System.IO.File.Delete(Application.StartupPath & "\impImg\partyopng.gif")
                My.Computer.FileSystem.RenameFile(Application.StartupPath & "\impImg\partyopng_main.gif", "partyopng.gif")
                pbOpng.Image = Image.FromFile(Application.StartupPath & "\impImg\partyopng.gif")
            End If
        Catch ex1 As Exception

        End Try

        Try
            Dim DT As New DataTable
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ConTemp As New OleDb.OleDbConnection

            ConTemp.ConnectionString = ADOStrcnn
            ConTemp.Open()

            Dim isClosingFound As Boolean = False

            ' Only the first company row is consulted. The connection is closed right after the
            ' fill because the comparison call below works from file names, not from this
            ' connection.
            adp = New OleDb.OleDbDataAdapter("Select * from company", ConTemp)
            adp.Fill(DT)
            adp.Dispose()
            ConTemp.Close()
            If DT.Rows.Count > 0 Then
                ' A non-empty OldDataFile is the only condition that starts the comparison. An
                ' empty company table or a blank value falls through to the "No Previous Data Link
                ' Found" message.
                If DT.Rows(0).Item("OldDataFile").ToString <> "" Then
                    isClosingFound = True
                    Dim obj As New pmsClosing.clsClosingMain
                    obj.pmsOpenCompare(fileName, File2, LoginOperator, Me)
                End If
            End If

            If Not isClosingFound Then

                MsgBox("No Previous Data Link Found. Can Not Start.", MsgBoxStyle.Information, "Update")
            End If

        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try

    End Sub
#End Region
#Region "Payment Terms"
    ''' <summary>
    ''' Enter (character 13) on any of the three payment-term radio buttons moves to TxtHeadQtr.
    ''' Up-arrow (key code 38) on any of them goes back to TxtBillingOn.
    ''' </summary>
    Private Sub rbCash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbCash.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then TxtHeadQtr.Focus()
    End Sub
    Private Sub rbCredit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbCredit.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then TxtHeadQtr.Focus()
    End Sub
    Private Sub rbNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbNo.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then TxtHeadQtr.Focus()
    End Sub
    Private Sub rbCash_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbCash.KeyUp
        If e.KeyCode = 38 Then 'Up ARROW KEY
            TxtBillingOn.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub RadioButton1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbCredit.KeyUp
        If e.KeyCode = 38 Then 'Up ARROW KEY
            TxtBillingOn.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub RadioButton2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbNo.KeyUp
        If e.KeyCode = 38 Then 'Up ARROW KEY
            TxtBillingOn.Focus()
            e.Handled = True
        End If
    End Sub
#End Region
#Region "HQTR Mandatory Party Master"
    ''' <summary>
    ''' Asks once whether HQTR selection is mandatory for accounts and stores the answer as
    ''' HEADQTRREQUIRED in Parameter2. If the HqtrMandatoryInPartyMaster marker with value 1 is
    ''' already found, the prompt is skipped.
    ''' </summary>
    Public Function HqtrMandatoryInPartyMaster()
        'HEADQTRREQUIRED
        Dim intHqrtMandatoryInPartyMaster As Integer
        Dim cmd As OleDb.OleDbCommand
        Dim DT As New DataTable
        Dim up As DataView
        Dim StQry As String = String.Empty
        Dim MsgStr As String
        Dim Resp As Short


        Dim drr() As DataRow = GetParameter2DataTable("fieldname1='HqtrMandatoryInPartyMaster' and FieldValue1=1", False, 0, True)
        If drr.Length > 0 Then
            intHqrtMandatoryInPartyMaster = Val(drr(0)("FieldValue1").ToString)
            GoTo HqtrMandatoryInPartyMaster
        End If
        ' The inserts below run on the shared G_OleCon, so it is opened here if closed and
        ' deliberately left open afterwards.
        If G_OleCon.State = ConnectionState.Closed Then G_OleCon.Open()


ReAskUseMinimumFieldInPartyMaster:
        MsgStr = "Account Master: Can you make HQTR Selection Mandatory for Account."

        ' The three buttons return 1 for Yes, 2 for No and 3 for Ignore. Ignore writes nothing, so
        ' the question is asked again on the next call.
        Resp = ShowCustomeMsgBoxJK(MsgStr, " &Yes,&No,&Ignore", "Account Master.", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
        If Resp = 1 Then
            ' Both Yes and No write the same marker value 1 to InternalPara, so either answer
            ' counts as answered. Only the HEADQTRREQUIRED value differs: 1 for Yes, 0 for No.
            cmd = New OleDb.OleDbCommand("Insert  into InternalPara (FieldName1,FieldValue1) values('HqtrMandatoryInPartyMaster',1)", G_OleCon)
            cmd.ExecuteNonQuery()
            ' Re-reads the marker through GetParameter2DataTable right after the insert, with
            ' different arguments from the initial lookup, before HEADQTRREQUIRED is written.
            drr = GetParameter2DataTable("fieldname1='HqtrMandatoryInPartyMaster'", True, 2000, True)
            cmd = New OleDb.OleDbCommand("Insert  into Parameter2(FieldName1,FieldValue1) values('HEADQTRREQUIRED',1)", G_OleCon)
            cmd.ExecuteNonQuery()

        ElseIf Resp = 2 Then
            ' Same sequence as the Yes branch, except HEADQTRREQUIRED is stored as 0.
            cmd = New OleDb.OleDbCommand("Insert  into InternalPara (FieldName1,FieldValue1) values('HqtrMandatoryInPartyMaster',1)", G_OleCon)
            cmd.ExecuteNonQuery()
            drr = GetParameter2DataTable("fieldname1='HqtrMandatoryInPartyMaster'", True, 2000, True)
            cmd = New OleDb.OleDbCommand("Insert  into Parameter2(FieldName1,FieldValue1) values('HEADQTRREQUIRED',0)", G_OleCon)
            cmd.ExecuteNonQuery()
        End If
HqtrMandatoryInPartyMaster:
        If intHqrtMandatoryInPartyMaster = 1 Then

        Else
        End If

    End Function
#End Region
#Region "GST Validation"

    ''' <summary>
    ''' A blank or whitespace-only GSTIN is accepted as valid, so the field is optional. A non-blank
    ''' value must match GSTIN_REGEX and end with the check character computed from all preceding
    ''' characters.
    ''' </summary>
    Public Shared Function IsValidGstNo(ByVal GSTIN As String) As Boolean
        Dim isvalid As Boolean = False
        GSTIN = GSTIN.Trim()
        If (String.IsNullOrEmpty(GSTIN)) Then
            isvalid = True
        Else
            If (Regex.IsMatch(GSTIN, GSTIN_REGEX)) Then
                ' The body is upper-cased inside GenerateCheckSum, but the final character is
                ' compared as typed with Char.Equals. The comparison is therefore case-sensitive
                ' on the last position.
                isvalid = GSTIN(GSTIN.Length - 1).Equals(GenerateCheckSum(GSTIN.Substring(0, GSTIN.Length - 1)))
            Else
                isvalid = False
            End If
        End If

        Return isvalid
    End Function

    ''' <summary>
    ''' Computes a check character in the Luhn mod-N style, where N is the length of CHECKSUM_CHARS.
    ''' Each character's index in that table is weighted alternately 2 and 1, starting with 2 at the
    ''' rightmost character. Each product is folded back below N, and the total is turned into the
    ''' character that would make it a multiple of N.
    ''' </summary>
    Private Shared Function GenerateCheckSum(ByVal GSTIN As String) As Char
        Dim sum As Integer = 2
        Dim digit As Integer = 0
        Dim remainder As Integer = 0
        If (String.IsNullOrEmpty(GSTIN)) Then
            Throw New Exception("GSTIN supplied for checkdigit calculation is null")
        End If

        Dim chars() As Char = CHECKSUM_CHARS.ToCharArray()
        Dim input() As Char = GSTIN.ToUpper().ToCharArray()
        Dim factor As Integer = chars.Length

        ' Walks right to left so the weighting is anchored at the end of the body, next to where
        ' the check character sits.
        For i As Integer = input.Length - 1 To 0 Step -1
            Dim codePoint As Integer = -1
            For j As Integer = 0 To chars.Length - 1
                If ((chars(j) = input(i))) Then
                    codePoint = j
                    Exit For
                End If
            Next
            ' The weight is applied before it toggles. With a body of three characters, the last
            ' gets weight 2, the middle 1 and the first 2.
            digit = sum * codePoint
            sum = If(sum = 2, 1, 2)
            ' Folds a product into base-N digits and adds them. For illustration with N = 10, a
            ' product of 14 becomes 14 \ 10 + 14 Mod 10 = 1 + 4 = 5.
            digit = (digit \ factor) + (digit Mod factor)
            remainder += digit
        Next

        ' The outer Mod keeps the result in range 0 to N-1. If the total is already a multiple of
        ' N, it gives 0 rather than N. For example, with N = 10 and a total of 23, the result is
        ' (10 - 3) Mod 10 = 7.
        remainder = (factor - (remainder Mod factor)) Mod factor
        Return chars(remainder)
    End Function

#End Region
#Region "Transport"

    ''' <summary>
    ''' Keystrokes on chkUseForOtherAdj go to the shared KeyF handler. Focus highlights the box in
    ''' lime, and leaving restores RGB 255, 224, 192.
    ''' </summary>
    Private Sub chkUseForTCS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkUseForOtherAdj.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub chkUseForTCS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseForOtherAdj.Enter
        On Error Resume Next
        chkUseForOtherAdj.BackColor = Color.Lime
    End Sub
    Private Sub chkUseForTCS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseForOtherAdj.Leave
        On Error Resume Next
        chkUseForOtherAdj.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub
#End Region
#Region "Modeof Tranposrt"
    ''' <summary>
    ''' Accepts a blank box or exactly Road, Rail, Air or Ship. Anything else shows a message and
    ''' cancels validation, which keeps focus in the box. The blank test trims, but the four names
    ''' are compared untrimmed and case-sensitively, so " Road" or "road" is rejected.
    ''' </summary>
    Private Sub txtModoftransport_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtModoftransport.Validating

        If txtModoftransport.Text.Trim = "" Or txtModoftransport.Text = "Road" Or txtModoftransport.Text = "Rail" Or txtModoftransport.Text = "Air" Or txtModoftransport.Text = "Ship" Then
        Else
            MsgBox("Invalid Mode Of Transport")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Offers the same four values the Validating check accepts, so a picked value always passes
    ''' validation.
    ''' </summary>
    Private Sub txtModoftransport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModoftransport.DoubleClick
        On Error Resume Next

        Dim str As String = String.Empty
        str = "Road,Rail,Air,Ship"
        SK_SelectionwindowTx(txtModoftransport, str, "MODE OF TRANSPORT", txtplacedelivery)
    End Sub
#End Region
#Region "Transport"

    ''' <summary>
    ''' Opens the transport master form for Text26, so a new transporter can be added from here.
    ''' </summary>
    Private Sub btnTransPort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTransPort.Click
        On Error Resume Next
        SK_MasterForm(Text26, New Sk_FrmTransPortMaster, 0)
    End Sub
    ''' <summary>
    ''' Shows distinct transporter names, then SK_Strvalidate resolves the chosen name against
    ''' TransportMaster's Sno into TextBox1.
    ''' </summary>
    Private Sub Text26_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text26.DoubleClick
        On Error Resume Next

        Dim strSql As String = String.Empty
        strSql = "Select Distinct TransPortName As B From [TransportMaster] Order By TransPortName"
        SK_Selectionwindow(Text26, strSql, "TRANSPORT LIST", G_Con, Txtaadharno, 0)
        SK_Strvalidate(Text26, TextBox1, "Sno", "TransPortName", "[TransportMaster]", G_Con, "")
    End Sub
    Private Sub Text26_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text26.Validating
        On Error Resume Next
        Dim strSql As String = String.Empty
        ' The list is reopened only for a non-blank name that SK_SNamevalidate does not find in
        ' TransportMaster. A blank entry passes unchanged.
        If Text26.Text.Trim <> "" And SK_SNamevalidate(Text26, "TransPortName", "TransportMaster", G_Con) = False Then
            strSql = "Select TransportMaster.TransPortName From TransportMaster"
            SK_Selectionwindow(Text26, strSql, "TRANSPORT LIST", G_Con, Txtaadharno, 0)
            SK_Strvalidate(Text26, Text26, "TransPortName", "", "TransportMaster", G_Con, "")
        End If
    End Sub
#End Region
#Region "Controls"
    ''' <summary>
    ''' Enter on either person-type radio button moves to Text25. Each button turns lime on focus
    ''' and returns to RGB 255, 192, 192 on leave.
    ''' </summary>
    Private Sub RbStaffPerson_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RbStaffPerson.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then Text25.Focus()
    End Sub
    Private Sub RbSalesPerson_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RbSalesPerson.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then Text25.Focus()

    End Sub
    Private Sub RbSalesPerson_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbSalesPerson.Enter
        RbSalesPerson.BackColor = Color.Lime
    End Sub
    Private Sub RbSalesPerson_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbSalesPerson.Leave
        RbSalesPerson.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub
    Private Sub RbStaffPerson_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbStaffPerson.Leave
        RbStaffPerson.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub
    Private Sub RbStaffPerson_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbStaffPerson.Enter
        RbStaffPerson.BackColor = Color.Lime
    End Sub

    Private Sub Text26_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text26.GotFocus
        ' Skips TransportsPartyMaster while isTransportMasterMigrationRunning is set, so focusing
        ' the box does not trigger it during a migration.
        If isTransportMasterMigrationRunning = True Then Exit Sub
        TransportsPartyMaster()

    End Sub
#End Region
#Region "RANK Master 15 JUNE 2021"
    ''' <summary>
    ''' Rank, organization and job status all come from JobStatusMaster and differ only by
    ''' JobStatusTypeNo: 1, 2 and 3. Each picker writes the Name into its text box and the matching
    ''' SerialNo into the paired id box.
    ''' </summary>
    Public Sub BindRankName()
        ' Raised before the picker writes into txtPartyRankName, so txtPartyRankName_TextChanged
        ' keeps the picked name instead of clearing it.
        IsRankNameChanged = True
        Dim strSql As String = String.Empty
        strSql = "Select Name,SerialNo From JobStatusMaster WHERE JobStatusTypeNo = 1"
        SK_Selectionwindow(txtPartyRankName, strSql, "RANK TYPE LIST", G_Con, txtPartyOrganization, 0)
        SK_Strvalidate(txtPartyRankName, txtPartyRankId, "SerialNo", "Name", "JobStatusMaster", G_Con, "")
    End Sub
#Region "Text Change"
    Private Sub txtRankName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartyRankName.Enter
        txtPartyRankName.SelectAll()
    End Sub


    Private Sub txtRankName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartyRankName.DoubleClick
        BindRankName()
    End Sub

    Private Sub txtRankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPartyRankName.KeyDown
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub txtRankName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartyRankName.KeyPress

        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        DateFormatDll.Module1.KeyF(e)
        If (48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90) Then
            KeyAsc = Asc(UCase(Chr(KeyAsc)))
        End If
        e.KeyChar = Chr(KeyAsc)
        If KeyAsc = 0 Then
            e.Handled = True
        End If
        If ((48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90)) = True Then
            e.Handled = True
        End If
        ' Enter on an empty box opens the rank picker. Any other key clears IsRankNameChanged, so
        ' a later text change is wiped by txtPartyRankName_TextChanged, leaving the picker as the
        ' way to fill the box.
        If KeyAsc = 13 AndAlso txtPartyRankName.Text.Trim = String.Empty Then
            BindRankName()
        Else
            IsRankNameChanged = False
        End If

    End Sub
#End Region
#End Region

#Region "Organization Master 15 JUNE 2021"
    Private Sub txtPartyOrganization_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartyOrganization.Enter
        txtPartyOrganization.SelectAll()
    End Sub

    Private Sub txtPartyOrganization_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartyOrganization.DoubleClick
        bindOrganization()
    End Sub
    ''' <summary>
    ''' Lists organization entries (type 2) and stores the chosen SerialNo in txtPartyOrgId, then
    ''' hands focus on to txtPartyServiceRetired.
    ''' </summary>
    Public Sub bindOrganization()

        Dim strSql As String = String.Empty
        strSql = "Select Name,SerialNo From JobStatusMaster WHERE JobStatusTypeNo = 2"
        SK_Selectionwindow(txtPartyOrganization, strSql, "ORGANIZATION TYPE LIST", G_Con, txtPartyServiceRetired, 0)
        SK_Strvalidate(txtPartyOrganization, txtPartyOrgId, "SerialNo", "Name", "JobStatusMaster", G_Con, "")
    End Sub
    Private Sub txtPartyOrganization_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPartyOrganization.KeyDown
        DateFormatDll.Module1.Keyb(e)

        Dim KeyAsc As Integer = e.KeyCode
        If ((48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90)) = True Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtOrganization_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartyOrganization.KeyPress
        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        DateFormatDll.Module1.KeyF(e)
        If (48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90) Then
            KeyAsc = Asc(UCase(Chr(KeyAsc)))
        End If
        e.KeyChar = Chr(KeyAsc)
        If KeyAsc = 0 Then
            e.Handled = True
        End If
        If ((48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90)) = True Then
            e.Handled = True
        End If

        ' As with the rank box, Enter opens the picker only when the box is empty. Enter on a
        ' filled box leaves the current value.
        If KeyAsc = 13 Then
            If txtPartyOrganization.Text.Trim = String.Empty Then

                bindOrganization()
            End If
        End If
    End Sub

    Private Sub txtServiceRetired_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartyServiceRetired.Enter
        txtPartyServiceRetired.SelectAll()
    End Sub

    Private Sub txtServiceRetired_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPartyServiceRetired.KeyDown
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub txtServiceRetired_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartyServiceRetired.KeyPress

        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        DateFormatDll.Module1.KeyF(e)
        If (48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90) Then
            KeyAsc = Asc(UCase(Chr(KeyAsc)))
        End If
        e.KeyChar = Chr(KeyAsc)
        If KeyAsc = 0 Then
            e.Handled = True
        End If
        If ((48 <= KeyAsc <= 56) Or (97 <= KeyAsc <= 105) Or (65 <= KeyAsc <= 90)) = True Then
            e.Handled = True
        End If
        If KeyAsc = 13 Then
            If txtPartyServiceRetired.Text.Trim = String.Empty Then
                BindServiceRetired()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists job status entries (type 3) into txtPartyServiceRetired with the SerialNo in
    ''' txtPartytServRetId. The same box is passed as the next control, so focus stays here after
    ''' picking.
    ''' </summary>
    Public Sub BindServiceRetired()
        Dim strSql As String = String.Empty
        strSql = "Select Name,SerialNo From JobStatusMaster WHERE JobStatusTypeNo = 3"
        SK_Selectionwindow(txtPartyServiceRetired, strSql, "JOB STATUS TYPE LIST", G_Con, txtPartyServiceRetired, 0)
        SK_Strvalidate(txtPartyServiceRetired, txtPartytServRetId, "SerialNo", "Name", "JobStatusMaster", G_Con, "")
    End Sub
    Private Sub txtServiceRetired_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartyServiceRetired.DoubleClick
        BindServiceRetired()
    End Sub
#End Region

    ''' <summary>
    ''' Any text change made while IsRankNameChanged is False is undone by emptying the box, so only
    ''' BindRankName, which sets the flag first, can leave a value in it.
    ''' </summary>
    Private Sub txtPartyRankName_TextChanged(sender As Object, e As EventArgs) Handles txtPartyRankName.TextChanged
        If IsRankNameChanged = False Then
            txtPartyRankName.Text = ""

        End If
    End Sub
End Class
