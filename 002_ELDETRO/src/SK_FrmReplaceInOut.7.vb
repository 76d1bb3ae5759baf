' Event handlers for the replace in/out entry form, covering field highlighting, uppercase typing,
' keyboard navigation, tooltips, out-number reservation and product lookup. Each text box turns
' Lime when it gets focus and White when it loses focus, so only the active field stands out.
' Text37 holds the out number in the replaceout table's Invno column: it is checked and saved
' through the multi-number helpers on Escape, on Validating and on every text change. Check3 works
' as a one-shot flag; when it is set, SK_GetReplaceOutSno reloads the form's numbering and then
' clears it. Text38 and Text70 identify a product, whose Product row fills lblpack and lblUnitNo,
' while KCount is shared between Text36's Enter and KeyPress handlers.
Option Strict Off
Option Explicit On

Imports DateFormatDll
Imports PMSWNET.clsPmsFormInformations
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared WithEvents so the Handles clauses below can bind to them; Text9,
    ''' Text4 and Text2 are blanked whenever Text38 gains focus.
    ''' </summary>
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text38 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receives focus at row 1 from Text38 when Shift+A is pressed and the grid has more than one
    ''' row.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Gets focus after three consecutive Enter keys in Text36 while the remarks field is in
    ''' multiline mode.
    ''' </summary>
    Public WithEvents txtoutbillingon As System.Windows.Forms.TextBox
    Public WithEvents Text68 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shown or hidden on Insert in Text37, depending on RkCompaySupplierWiseRplInOut.
    ''' </summary>
    Public WithEvents ChkCompSuppOut As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Filled together with lblpack from the first matching Product row in Text37_TextChanged.
    ''' </summary>
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents lblpack As System.Windows.Forms.Label

    ''' <summary>
    ''' On Error Resume Next in every handler means a failing statement is skipped and the next one
    ''' runs, so no handler raises to the caller.
    ''' </summary>
    Private Sub Text30_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Leave
        On Error Resume Next
        Text30.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text31_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
        On Error Resume Next
        Text31.SelectAll()
        Text31.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text31_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
        On Error Resume Next
        ' Navigation runs before Keyb here, while Text32 calls Keyb first and then checks
        ' PageUp/PageDown for the same targets.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text26.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text30.Focus()
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text31_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are a to z, so for example 'b' (98) becomes 'B' (66) before KeyF sees
        ' it; any other character passes through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text31_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave
        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text31_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text31.MouseMove
        On Error Resume Next
        Dim ctlToolTipText As String = String.Empty
        ctlToolTipText = "Please Enter The Transport."
        ' The balloon tip is shown again on every mouse move over the box, with the section title
        ' "REPLACE IN".
        ShowToolTip(Text31.Handle.ToInt32, ctlToolTipText, "REPLACE IN", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        ctlToolTipText = Nothing
    End Sub
    Private Sub Text32_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
        On Error Resume Next
        Text32.SelectAll()
        Text32.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text26.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text30.Focus()
    End Sub
    Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        ' KeyF runs before the uppercase step here, so it receives the character as typed, not the
        ' converted one.
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
    End Sub
    Private Sub Text32_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Leave
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
        On Error Resume Next
        Text33.SelectAll()
        Text33.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text30.Focus()
        ' Text33 and Text34 share the same targets: PageUp goes to Text30 and PageDown to Text43.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text43.Focus()  'text43
    End Sub
    Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text33_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Leave
        On Error Resume Next
        Text33.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text33_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text33.MouseMove
        On Error Resume Next
        Dim ctlToolTipText As String = String.Empty
        ctlToolTipText = "Please Enter The No of Cases."
        ShowToolTip(Text33.Handle.ToInt32, ctlToolTipText, "REPLACE IN", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        ctlToolTipText = Nothing
    End Sub
    Private Sub Text34_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Enter
        On Error Resume Next
        Text34.SelectAll()
        Text34.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text34_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text34.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text30.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text43.Focus()  'text43
    End Sub
    Private Sub Text34_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text34_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Leave
        On Error Resume Next
        Text34.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text35_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Enter
        On Error Resume Next
        Text35.SelectAll()
        Text35.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text35_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text35.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text21.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text39.Focus()
    End Sub
    Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text35_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Leave
        On Error Resume Next
        Text35.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text35_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text35.MouseMove
        On Error Resume Next
        Dim ctlToolTipText As String = String.Empty
        ctlToolTipText = "Please Enter The Transport."
        ' Same tooltip text as Text31, but titled "REPLACE OUT".
        ShowToolTip(Text35.Handle.ToInt32, ctlToolTipText, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        ctlToolTipText = Nothing
    End Sub
    Private Sub Text36_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Enter
        On Error Resume Next
        Text36.SelectAll()
        Text36.BackColor = System.Drawing.Color.Lime
        ' Text36 has two modes, chosen again on each event by RkCheckRemarksMultiline(). Mode 1
        ' removes the 80-character cap, resets the Enter counter and puts the caret at the start.
        ' Any other result limits input to 80 characters and puts the caret at the end.
        If RkCheckRemarksMultiline() = 1 Then
            Text36.MaxLength = 0 : KCount = 0
            Text36.SelectionStart = 0
        Else
            Text36.MaxLength = 80
            Text36.SelectionStart = Len(Text36.Text)
        End If
    End Sub
    Private Sub Text36_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text36.KeyDown
        On Error Resume Next
        ' In multiline mode every key is left to the TextBox itself, so Keyb, PageUp/PageDown and
        ' the lookups below are skipped.
        If RkCheckRemarksMultiline() = 1 Then
            Exit Sub
        End If
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text39.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text53.Focus()
        ' And binds tighter than Or, so this fires for plain F2, Ctrl+F2, Alt+F2, Insert or
        ' Ctrl+D. Shift+F2 also matches the plain F2 test, so both GetNMaster and the narration
        ' lookup on the next line run for it.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text36)
        ' The current selection length is passed along with the "REPLACEOUT"/"remarks" keys.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then Call SK_GetNarration_PMS("REPLACEOUT", "remarks", Text36, Len(Text36.SelectedText), 0)
    End Sub
    Private Sub Text36_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text36.KeyPress
        On Error Resume Next
        Dim i As Integer, J As Integer
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
        Call KeyF(eventArgs)
        ' In multiline mode KCount counts consecutive carriage returns (code 13), and any other
        ' character resets it to 0. For example, Enter, Enter, 'A', Enter leaves KCount at 1,
        ' while three Enters in a row reach 3 and move focus to txtoutbillingon.
        If RkCheckRemarksMultiline() = 1 Then
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            Else
                If Asc(eventArgs.KeyChar) = 13 Then
                    KCount = KCount + 1
                    If KCount = 3 Then
                        For i = 10 To 1 Step -1
                            J = 8
                        Next i
                        txtoutbillingon.Focus()
                    End If
                End If
            End If
        Else
            ' In single-line mode Enter acts like Tab and moves to the next control.
            If Asc(eventArgs.KeyChar) = 13 Then
                SendKeys.Send("{tab}")
            End If
        End If
        i = 0 : J = 0
    End Sub
    Private Sub Text36_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Leave
        On Error Resume Next
        Text36.BackColor = System.Drawing.Color.White
        ' Multiline text is kept exactly as typed, with only the caret reset; single-line text is
        ' trimmed at both ends when focus leaves.
        If RkCheckRemarksMultiline() = 1 Then
            Text36.SelectionStart = 0
        Else
            Text36.Text = LTrim(RTrim(Text36.Text))
        End If
    End Sub
    Private Sub Text36_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text36.MouseDown
        On Error Resume Next
        If RkCheckRemarksMultiline() = 1 Then
            If eventArgs.Button = 2 Then

            End If
        End If
    End Sub
    Private Sub Text36_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text36.MouseMove
        On Error Resume Next
        Dim ctlToolTipText As String = String.Empty
        ctlToolTipText = "Please Enter The Remarks."
        ShowToolTip(Text36.Handle.ToInt32, ctlToolTipText, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        ctlToolTipText = Nothing
    End Sub
    ''' <summary>
    ''' Bound to both Text37 and Text38, so a change in either re-checks and saves the out number,
    ''' reloads numbering, reads multi-unit data for Text37 (passing 3501 and 1) and refreshes the
    ''' product labels.
    ''' </summary>
    Private Sub Text37_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.TextChanged, Text38.TextChanged
        On Error Resume Next

        Call SK_CheckMultiIntSno(Text37, Text68, "Invno", "pcode", "replaceout", G_Con, "")
        Call SK_SavemultiIntSno(Text37, "Invno", "replaceout", G_Con, "")
        Call SK_GetReplaceOutSno(Me, pmsFrmOtherInforplout)

        Dim ClsMultiUnit_UC As New pmsClsMultiUnit_UC
        Call ClsMultiUnit_UC.dmReadMultiUnit(dtMUnitrplinoutout, Text37.Text, 3501, 1, False)

        Dim pno As Integer, strpno As String
        Dim CommandStr As String

        CommandStr = ""
        strpno = ""

        Dim Dmadp As New DataTable
        Dim DmAdpr As New OleDb.OleDbDataAdapter
        Dim DMcon As New OleDb.OleDbConnection(ADOStrcnn)
        DMcon.Open()
        Dim RowCntr As Integer : RowCntr = 0
        strpno = Text38.Text
        ' With no product in Text38 the connection is closed before any query runs, and the pack
        ' and unit labels keep their previous values.
        If strpno = "" Then
            DMcon.Close()
            Exit Sub
        End If
        ' Val reads leading digits, so "12A" gives 12 and an empty box gives 0, and the query then
        ' runs with pno1=0.
        pno = Val(Text70.Text)

        CommandStr = "Select * from Product where pno1=" & pno & ""
        DmAdpr = New OleDb.OleDbDataAdapter(CommandStr, DMcon)
        DmAdpr.Fill(Dmadp)
        RowCntr = Dmadp.Rows.Count
        ' Only the first row is used; when no row matches, the labels are left as they were.
        If RowCntr > 0 Then
            ' For example, pack1 10 and pack2 12 display as "10 X 12".
            lblpack.Text = Dmadp.Rows(0)("pack1").ToString & " X " & Dmadp.Rows(0)("pack2").ToString
            lblUnitNo.Text = Dmadp.Rows(0)("unit").ToString
        End If
        DmAdpr.Dispose()
        Dmadp.Dispose()
        DMcon.Close()
        CommandStr = Nothing : pno = Nothing : strpno = Nothing
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.SelectAll()
        Text37.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        ' The machine name serves as the user identity that is passed to the reservation check and
        ' shown in its message.
        Dim user As Object
        user = My.Computer.Name
        Dim Heading As Object, Columnw As Object, Srchfields As Object
        'pcode  for multiintsel cannot be null
        Heading = "Out No,Out Date,Party Name,LR No,LR Date,No of Cases,Claim Date,Challan No,Challan Date,Transport,Private Mark,Ref No,Gross"
        Columnw = "700,1400,3000,1500,1400,1500,1500,2000,1500,2000,1500,1500,1500"
        Srchfields = "1,1,1,1,1,1,1,1,1,1,1,1,7"
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Dim cmd As Object, SelResult As Object
            ' LEFT JOIN keeps replaceout rows that have no matching party, and rows are ordered by
            ' date and then number, with the date formatted as dd/MM/yyyy.
            cmd = "SELECT replaceout.invno, format(replaceout.invdate,'dd/MM/yyyy'), party.pname, replaceout.Lrno, replaceout.Lrdate, replaceout.Nofcases, replaceout.Claimdate, replaceout.Challanno, replaceout.Challandate, replaceout.Transport, replaceout.Pvtmark, replaceout.refno, replaceout.gross FROM replaceout LEFT JOIN party ON replaceout.pcode = party.pcode Order By replaceout.invdate,replaceout.invno"
            ' Text37 and MaskEdBox6 are passed as the controls tied to this selection window.
            SelResult = Sk_MultiColSelectionWindow(Text37,
                                                   cmd,
                                                   G_Con,
                                                   MaskEdBox6,
                                                   Heading,
                                                   Columnw,
                                                   Srchfields,
                                                   0, 0, Nothing, "REPLACEOUT SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        End If
        ' Escape confirms the typed number. If another machine holds it, a message is shown and
        ' focus goes to Text1. Otherwise the number is saved, Check3 triggers a numbering reload
        ' and is cleared, and focus moves on to Text53.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then

            If Sk_MultiIntNoCreatable(Text37, "Invno", "pcode", "replaceout", G_Con, user, "", "") = False Then
                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & user & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_SavemultiIntSno(Text37, "Invno", "replaceout", G_Con, "") = True Then
                    If Check3.CheckState = 1 Then
                        SK_GetReplaceOutSno(Me, pmsFrmOtherInforplout)
                        Check3.CheckState = 0
                    End If
                    Text53.Focus()
                End If
            End If

        End If

        Heading = Nothing : Columnw = Nothing : Srchfields = Nothing : user = Nothing
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' Check3 is handed to SK_SerialNoValidate with the key code, and then KeyValidate's result
        ' replaces the typed character.
        Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check3)
        eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text37_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyUp
        On Error Resume Next
        ' Every key release is passed to SK_PrevMultiIntSno with the replaceout Invno/pcode
        ' columns.
        Call SK_PrevMultiIntSno(eventArgs.KeyCode, Text37, "Invno", "pcode", "replaceout", G_Con, Date.MinValue, "", 0)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            ' The mask is cleared before the text so that the empty value is not rejected by the
            ' old mask; today's date is then written in dd/MM/yyyy form under a fresh ##/##/####
            ' mask.
            MaskEdBox6.Mask = ""
            MaskEdBox6.Text = ""
            MaskEdBox6.Mask = "##/##/####"
            MaskEdBox6.Text = Format(Today, "dd/MM/yyyy")
            ' The checkbox is visible and keeps its state only when RkCompaySupplierWiseRplInOut
            ' returns 1; otherwise it is unchecked and hidden.
            If RkCompaySupplierWiseRplInOut() = 1 Then
                If ChkCompSuppOut.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ChkCompSuppOut.CheckState = System.Windows.Forms.CheckState.Checked
                    ChkCompSuppOut.Visible = True
                Else
                    ChkCompSuppOut.CheckState = System.Windows.Forms.CheckState.Unchecked
                    ChkCompSuppOut.Visible = True
                End If
            Else
                ChkCompSuppOut.CheckState = System.Windows.Forms.CheckState.Unchecked
                ChkCompSuppOut.Visible = False
            End If
        End If
    End Sub
    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Runs the same reservation and save steps as Escape, but on failure it sets Cancel so focus
    ''' stays in Text37 until the number is accepted.
    ''' </summary>
    Private Sub Text37_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text37.Validating
        On Error Resume Next
        Dim user As String = String.Empty
        user = My.Computer.Name
        If Sk_MultiIntNoCreatable(Text37, "Invno", "pcode", "replaceout", G_Con, user, "", "") = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & user & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            If SK_SavemultiIntSno(Text37, "Invno", "replaceout", G_Con, "") = False Then
                eventArgs.Cancel = True
            Else
                If Check3.CheckState = 1 Then
                    SK_GetReplaceOutSno(Me, pmsFrmOtherInforplout)
                    Check3.CheckState = 0
                End If
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        user = Nothing
    End Sub
    Private Sub Text38_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        ' A blank product clears Text24 and makes Command5 reachable by Tab; once a product is
        ' present, Command5 drops out of the tab order.
        If Text38.Text.Trim = "" Then Text24.Text = ""
        If Text38.Text.Trim = "" Then
            Command5.TabStop = True
        Else
            Command5.TabStop = False
        End If
    End Sub
    Private Sub Text38_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.DoubleClick
        On Error Resume Next
        ' Double-clicking opens the product picker with the same arguments as the Enter path in
        ' text38_KeyPress.
        Sk_ProdSelectionWindow(Text38, Text70, G_Con, Text2, 0, 1)
    End Sub
    Private Sub text38_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.Enter
        On Error Resume Next
        Dim SearchStr As String = String.Empty
        Text38.SelectAll()
        If SearchStr <> "" Then Text38.Text = SearchStr
        SearchStr = ""
        ' Entering the product box always blanks these three fields.
        Text9.Text = ""
        Text4.Text = ""
        Text2.Text = ""
    End Sub
    Private Sub Text38_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text38.KeyDown
        On Error Resume Next
        ' e.Shift is a Boolean, and True is -1, so -1 And 2 = 2 > 0; Control is therefore True
        ' whenever Shift is held.
        Dim Control As Object = (e.Shift And 2) > 0
        If e.KeyCode = Keys.A Then ' capital A
            If Control Then
                ' Row 0 is the header, so the jump happens only when at least one data row exists;
                ' focus goes to row 1, column 0, and that cell is tinted.
                If MSHFlexGrid1.Rows > 1 Then
                    MSHFlexGrid1.Row = 1 : MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.Focus() : MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                End If
            End If
        End If
        Call Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text15.Focus()
        End If
        ' PageUp goes back to Text43, PageDown goes to Command4, and Escape (above) goes to
        ' Text15.
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then Text43.Focus()  'text43
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If
        Control = Nothing
        ' And binds tighter than Or, so this matches Ctrl+D or plain F11 and shows earlier sale
        ' details for the product; Ctrl+E or F12 opens purchase details titled with the product
        ' text.
        If e.Control And e.KeyCode = System.Windows.Forms.Keys.D Or e.KeyCode = System.Windows.Forms.Keys.F11 Then
            ' Last Sale Details
            Dim activeControl1 As Object = Me.ActiveControl
            Dim pmsFrmInfo1 As New clsPmsFormInformations
            pmsFrmInfo1.PreviousSaleDetails_CTRL_D_Product_Replacein_out(Me)
        ElseIf e.Control And e.KeyCode = System.Windows.Forms.Keys.E Or e.KeyCode = System.Windows.Forms.Keys.F12 Then ' show Purchase details
            Dim pmsFrmInfo As New clsPmsFormInformations
            pmsFrmInfo.pmsLoad_Replacein_out_Product_CTRL_E(Me, "Purchase Details Of Product: " & Text38.Text)
        End If
        Call Keyb(e)
    End Sub
    Private Sub text38_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text38.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'up case
            eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(Asc(UCase(eventArgs.KeyChar.ToString)))
        End If
        ' The uppercase step runs first, so validation sees the uppercase code. A blank or unknown
        ' product opens the picker; a valid one lets KeyF handle the Enter.
        If Asc(eventArgs.KeyChar) = 13 Then
            If LTrim(RTrim(Text38.Text)) = "" Or SK_StrvalidateProd(Text38, Text70, "Pno1", "pname", "Product", G_Con, "PNo") = False Then
                Sk_ProdSelectionWindow(Text38, Text70, G_Con, Text2, 0, 1)
            Else
                Call KeyF(eventArgs)
            End If
        End If
    End Sub
End Class
