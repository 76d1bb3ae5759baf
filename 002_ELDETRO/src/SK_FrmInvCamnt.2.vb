' Runs the invoice-amount collection form: it adjusts party dues, creates an EMI entry, and
' accepts or rejects the currency collected. Its handlers share state through the form's own
' controls rather than fields. cmdMakeEMI_Click writes the EMI number into lblEMINo, which
' Command1_Click later reads to ask for confirmation and delete that EMI's rows. Both Command1 and
' Command4 hand the whole form to modinvamt routines. They record the outcome in cbClosed and, on
' reject, in the form's Tag.
Imports ADODB

Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    Public WithEvents Text55_9 As TextBox
    Public WithEvents Text55_8 As TextBox
    Public WithEvents Text55_7 As TextBox
    Public WithEvents Text55_6 As TextBox
    Public WithEvents Text55_5 As TextBox
    Public WithEvents Text55_4 As TextBox
    Public WithEvents Text55_3 As TextBox
    Public WithEvents Text55_0 As TextBox
    ''' <summary>
    ''' Command1_Click resets these two boxes to "0" together with txtAmtCollected whenever it
    ''' cancels the collection.
    ''' </summary>
    Public WithEvents txtAmtRefund As TextBox
    Public WithEvents txtAmtReceived As TextBox
    Public WithEvents btnDefaultAccount As Button

    ''' <summary>
    ''' A zero or non-numeric txtDues gives Val of 0, so nothing is posted. Otherwise the adjustment
    ''' uses the party code, the current time and ADJ_TYPE.ADJ_MRT. Any error from the call is
    ''' swallowed by On Error Resume Next.
    ''' </summary>
    Private Sub btnDuesAdj_Click() Handles btnDuesAdj.Click

        On Error Resume Next

        Dim PartyAdj As String

        If Val(txtDues.Text) = 0 Then Exit Sub

        Call Sk_AdjustBillDAO("", Val(lblPartyCode.Text), Date.Now, Val(txtDues.Text), LabelAdj, ADJ_TYPE.ADJ_MRT, pms.Db, False, 0, 0)
        PartyAdj = String.Empty
        PartyAdj = ""
    End Sub

    Private Sub chkDues_Click() Handles chkDues.Click

        On Error Resume Next

        Dim DueBal As Double

        ' The balance is requested with tomorrow's date. The format gives two decimals, so 1234.5
        ' is shown as "1234.50". Unchecking resets txtDues to "0", which makes btnDuesAdj_Click
        ' exit if it is pressed later.
        If chkDues.Checked = True Then
            DueBal = ReturnBalance(Val(lblPartyCode.Text), Now.AddDays(1), 1, 1, Nothing, Nothing)
            lblDuesAmt.Text = Format(DueBal, "########0.00")
            txtDues.Visible = True
            btnDuesAdj.Visible = True
            lblDuesAmt.Visible = True
            txtDues.Focus()
        Else
            txtDues.Text = CStr(0)
            txtDues.Visible = False
            btnDuesAdj.Visible = False
            lblDuesAmt.Visible = False
        End If
    End Sub

    Private Sub cmdMakeEMI_Click(sender As Object, e As EventArgs) Handles cmdMakeEMI.Click
        On Error Resume Next

        Dim xmlClass As New pmsCommonNet4.xmlUtility
        Dim strOutput As String = String.Empty

        strOutput = xmlClass.pmsOpenEMIEntry(pms.G_Con.ConnectionString, lblDocType.Text, Text1.Text, _
                                             lblPartyCode.Text, lblPartyMobile.Text, Label5.Text, asMdlXML.RegistrationNo)

        ' The result is split on ":" into the EMI number and a flag, so "57:1" sets lblEMINo to 57
        ' and lblIsJRL to 1. A flag of 1 copies the invoice amount into the received box. If the
        ' result has no colon, the str(1) error is skipped by On Error Resume Next.
        Dim str() = Split(strOutput, ":")
        lblEMINo.Text = str(0)
        lblIsJRL.Text = str(1)
        If Val(lblIsJRL.Text) = 1 Then
            txtAmtReceived.Text = txtInvAmt.Text
        End If
    End Sub

    Private Sub Command1_Click(sender As Object, e As EventArgs) Handles Command1.Click
        On Error Resume Next

        Dim sSQL As String = String.Empty

        If Val(lblEMINo.Text) > 0 Then
            sSQL = "EMI has been generated! If you Reject, EMI entry will be deleted?"
            Dim resp = MsgBox(sSQL, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If resp = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The view-only tag closes the form right after the EMI prompt, so no EMI rows are deleted
        ' on this path.
        If Convert.ToString(Tag) = "CURRENCY_VIEW_ONLY" Then
            cbClosed.Checked = True
            Me.Hide()
            Exit Sub
        End If

        If Val(txtAmtCollected.Text) > 0 Then

            Dim AcceptCurrencyBox As Boolean = True
            ' The currency check is skipped only for Cash payments when the cash tray is not
            ' enabled.
            If Trim(Text10.Text).ToUpper <> "CASH" OrElse IsCashTrayOpenEnabled() Then
                AcceptCurrencyBox = modinvamt.asCheckCurrencyStatus(Me)
            End If

            If Not AcceptCurrencyBox Then
                Exit Sub
            End If

            ' A parameter value of 3 demands an exact match. For example, an invoice of 500 with
            ' 450 collected cancels the collection and hides the form.
            If GetParameterDataTable("showCurrencyBox", False, 0) = 3 Then
                If Not (Val(txtInvAmt.Text) = Val(txtAmtCollected.Text)) Then
                    MsgBox("Sorry! Collected amount must be equal with Invoice amount!", MsgBoxStyle.Information, "Currency Box")
                    Tag = "CURRENCY_CANCELLED"
                    txtAmtCollected.Text = "0"
                    txtAmtReceived.Text = "0"
                    txtAmtRefund.Text = "0"
                    cbClosed.Checked = True
                    Me.Hide()
                    Exit Sub
                End If
            End If

            modinvamt.SK_AcceptInvAmount(Me)

            ' If no saved collection detail exists after the accept routine, the collection is
            ' marked cancelled.
            If Val(txtAmtCollected.Text) > 0 AndAlso mpHasSavedCurrencyCollectionDetail() = False Then
                Tag = "CURRENCY_CANCELLED"
                txtAmtCollected.Text = "0"
                txtAmtReceived.Text = "0"
                txtAmtRefund.Text = "0"
            End If
        End If

        cbClosed.Checked = True

        If Val(lblEMINo.Text) > 0 Then
            sSQL = ""
            ' The journal and journaldetail rows are found through emidetail.jrlno. They must
            ' therefore be deleted before emidetail, or they could no longer be matched.
            sSQL = "delete from journal where mno in (select jrlno from emidetail where emino=" & Val(lblEMINo.Text) & ")"
            pms.G_Con.Execute(sSQL)
            sSQL = "delete from journaldetail where mno in (select jrlno from emidetail where emino=" & Val(lblEMINo.Text) & ")"
            pms.G_Con.Execute(sSQL)
            sSQL = "delete from emi where emino=" & Val(lblEMINo.Text)
            pms.G_Con.Execute(sSQL)
            sSQL = "delete from emidetail where emino=" & Val(lblEMINo.Text)
            pms.G_Con.Execute(sSQL)
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The query matches the invoice number in Text1 and the type in Text7, doubling single quotes.
    ''' The static cursor is what gives a usable RecordCount. If Open fails, the assignment errors
    ''' and is skipped, so the result stays False.
    ''' </summary>
    Private Function mpHasSavedCurrencyCollectionDetail() As Boolean
        On Error Resume Next
        Dim mRs As New ADODB.Recordset
        mRs.Open("Select * From rscollectiondetail Where Invno = '" & Replace(Text1.Text, "'", "''") & "' and Invtype = '" & Replace(Text7.Text, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        mpHasSavedCurrencyCollectionDetail = mRs.RecordCount > 0
        If mRs.State <> 0 Then
            Call mRs.Close()
        End If
    End Function

    Private Sub Command1_MouseMove(Button As Integer, Shift As Integer, X As Single, Y As Single)
        On Error Resume Next

        Dim Var As String = String.Empty

        ' The hint text is only assigned to a local variable.
        Var = "Click here to reject the current denomination of the customer."

    End Sub

    Private Sub Command4_Click(sender As Object, e As EventArgs) Handles Command4.Click
        ' Validation by SK_AcceptInvAmountOk runs only when Label5 is positive and Text10 is not
        ' blank. Otherwise the amount is accepted directly. There is no On Error here, so
        ' exceptions from these calls are raised.
        If Val(Label5.Text) > 0 Then
            If Not Trim(Text10.Text) = "" Then
                If Not modinvamt.SK_AcceptInvAmountOk(Me) Then
                    Exit Sub
                End If
            End If
        End If

        modinvamt.SK_AcceptInvAmount(Me)
        modinvamt.chkAutoCurrencyDeno(Me)
        GetParameter2DataTable("", True, 500, False)
        ' cbClosed is left unchecked on accept, while the reject path checks it.
        cbClosed.Checked = False
    End Sub

    Private Sub Command4_GotFocus(sender As Object, e As EventArgs) Handles Command4.GotFocus
        On Error Resume Next
        ' Red marks the focused accept button, and LostFocus restores lime.
        Command4.BackColor = Color.Red
    End Sub

    Private Sub Command4_KeyDown(sender As Object, e As KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        ' Escape moves focus to the reject button.
        If e.KeyCode = Keys.Escape Then
            Command1.Focus()
        End If
    End Sub

    Private Sub Command4_LostFocus(sender As Object, e As EventArgs) Handles Command4.LostFocus
        On Error Resume Next
        Command4.BackColor = Color.Lime
    End Sub

    Private Sub Command4_MouseMove(sender As Object, e As MouseEventArgs) Handles Command4.MouseMove
        On Error Resume Next
        Dim Var As String = String.Empty
        Var = "Click here to accept the current denomination received from the customer."
    End Sub
End Class
