Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Payment steps of SK_ModInvAmnt: the members the sale, money and dispatch paths and the window
''' SK_FrmInvCamnt call through an instance. Each hands on to SK_ModInvAmntForm, whose members the
''' window also calls by bare name.
''' </summary>
Partial Public Class SK_ModInvAmnt

    ''' <summary>
    ''' Opens the currency box for one document and returns the amount saved as collected on it
    ''' (0 when nothing was accepted). viewOnly opens it to look at the saved collection only.
    ''' </summary>
    Public Function pmsShowCurrencyBox(ByVal con As Object, ByVal invNo As String, ByVal invAmount As Double, ByVal showMode As Integer, ByVal invType As String, ByRef paidAmt As Double, ByVal partyCode As Long, ByVal mobile As String, ByVal acceptMode As Boolean, ByRef cashDisc As Double, ByRef discValue As Double, ByRef discScheme As String, ByVal viewOnly As Boolean) As Double
        Dim frm As New SK_FrmInvCamnt
        frm.Text1.Text = invNo
        frm.Text7.Text = invType
        frm.lblDocType.Text = invType
        frm.txtInvAmt.Text = Format(invAmount, "########0.00")
        frm.lblPartyCode.Text = CStr(partyCode)
        frm.lblPartyMobile.Text = mobile
        If viewOnly Then frm.Tag = "CURRENCY_VIEW_ONLY"
        frm.ShowDialog()
        frm.Dispose()
        paidAmt = SK_ModInvAmntForm.SavedCollection(invNo, invType)
        Return paidAmt
    End Function

    Public Function asCheckCurrencyStatus(ByVal frm As SK_FrmInvCamnt) As Boolean
        Return SK_ModInvAmntForm.asCheckCurrencyStatus(frm)
    End Function

    Public Sub SK_AcceptInvAmount(ByVal frm As SK_FrmInvCamnt)
        SK_ModInvAmntForm.SK_AcceptInvAmount(frm)
    End Sub

    Public Function SK_AcceptInvAmountOk(ByVal frm As SK_FrmInvCamnt) As Boolean
        Return SK_ModInvAmntForm.SK_AcceptInvAmountOk(frm)
    End Function

    Public Sub chkAutoCurrencyDeno(ByVal frm As SK_FrmInvCamnt)
        SK_ModInvAmntForm.chkAutoCurrencyDeno(frm)
    End Sub

    Public Sub mpShowPayGrid(ByVal frm As SK_FrmInvCamnt)
        SK_ModInvAmntForm.mpShowPayGrid(frm)
    End Sub

    Public Sub mpDeleteSelectedCollections(ByVal frm As SK_FrmInvCamnt, ByVal rows As List(Of Integer))
        SK_ModInvAmntForm.mpDeleteSelectedCollections(frm, rows)
    End Sub

    Public Sub mpEditCollection(ByVal frm As SK_FrmInvCamnt, ByVal rowIndex As Integer, ByVal flag As Integer)
        SK_ModInvAmntForm.mpEditCollection(frm, rowIndex, flag)
    End Sub

    Public Sub mpAccDetailsCombo(ByVal frm As SK_FrmInvCamnt, ByVal mode As String)
        SK_ModInvAmntForm.mpAccDetailsCombo(frm, mode)
    End Sub

    Public Sub ShowDefaultAccInfo(ByVal frm As SK_FrmInvCamnt, ByVal mode As String, ByVal flag As Integer)
        SK_ModInvAmntForm.ShowDefaultAccInfo(frm, mode, flag)
    End Sub

    Public Sub ShowDefaultAccInfoMulti(ByVal frm As SK_FrmInvCamnt, ByVal mode As String, ByVal flag As Integer)
        SK_ModInvAmntForm.ShowDefaultAccInfoMulti(frm, mode, flag)
    End Sub

    Public Function returnCurrencyAmtRecieved(ByVal frm As SK_FrmInvCamnt) As String
        Return SK_ModInvAmntForm.returnCurrencyAmtRecieved(frm)
    End Function

    Public Sub mpSaveAccInfo(ByVal fieldName As String, ByVal code As Object)
        SK_ModInvAmntForm.mpSaveAccInfoMulti(fieldName, code)
    End Sub

    Public Sub mpSaveAccInfoMulti(ByVal fieldName As String, ByVal code As Object)
        SK_ModInvAmntForm.mpSaveAccInfoMulti(fieldName, code)
    End Sub

    Public Sub clearAllDenomiation(ByVal frm As SK_FrmInvCamnt)
        SK_ModInvAmntForm.clearAllDenomiation(frm)
    End Sub

    Public Sub AmountAutoFill(ByVal frm As SK_FrmInvCamnt, ByVal amount As Integer)
        SK_ModInvAmntForm.AmountAutoFill(frm, amount)
    End Sub
End Class


''' <summary>
''' The currency box steps SK_FrmInvCamnt runs on itself. The accepted payment lines are held in
''' the DataTable behind dgvPaymentInfo (one per mode line) and written to rscollectiondetail on
''' accept: transdetail "mode|number|date|bank|payor", detail/detailrefund the note counts received
''' and refunded, in the order of Label6_0 .. Label6_10, as Text6/Text13 hold them.
''' </summary>
Public Module SK_ModInvAmntForm

    Private Function NewCommand(ByVal sql As String, ByVal values() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(sql, New OleDbConnection(pms.ADOStrcnn))
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", If(v, DBNull.Value))
        Next
        cmd.Connection.Open()
        Return cmd
    End Function

    Private Function FillTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd As OleDbCommand = NewCommand(sql, values)
            Using da As New OleDbDataAdapter(cmd)
                da.Fill(dt)
            End Using
            cmd.Connection.Close()
        End Using
        Return dt
    End Function

    Private Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Using cmd As OleDbCommand = NewCommand(sql, values)
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
        End Using
    End Sub

    Private Function ReadParameter(ByVal fieldName As String) As String
        Dim dt As DataTable = FillTable("select fieldvalue1 from parameter2 where ucase(fieldname1)=?", fieldName.ToUpper)
        If dt.Rows.Count = 0 Then Return ""
        Return dt.Rows(0)(0) & ""
    End Function

    ''' <summary>Total saved as collected on a document.</summary>
    Public Function SavedCollection(ByVal invNo As String, ByVal invType As String) As Double
        Dim dt As DataTable = FillTable("select sum(camount) from rscollectiondetail where invno=? and invtype=?", invNo, invType)
        If dt.Rows.Count = 0 Then Return 0
        Return Val(dt.Rows(0)(0) & "")
    End Function

    Private Function Denominations(ByVal frm As SK_FrmInvCamnt) As Object()
        Return {New Object() {frm.Text5_0, frm.Text55_0, frm.Label6_0}, New Object() {frm.Text5_1, frm.Text55_1, frm.Label6_1},
                New Object() {frm.Text5_2, frm.Text55_2, frm.Label6_2}, New Object() {frm.Text5_3, frm.Text55_3, frm.Label6_3},
                New Object() {frm.Text5_4, frm.Text55_4, frm.Label6_4}, New Object() {frm.Text5_5, frm.Text55_5, frm.Label6_5},
                New Object() {frm.Text5_6, frm.Text55_6, frm.Label6_6}, New Object() {frm.Text5_7, frm.Text55_7, frm.Label6_7},
                New Object() {frm.Text5_8, frm.Text55_8, frm.Label6_8}, New Object() {frm.Text5_9, frm.Text55_9, frm.Label6_9},
                New Object() {frm.Text5_10, frm.Text55_10, frm.Label6_10}}
    End Function

    ''' <summary>Value of a saved count list such as "2 0 3": each count times its note.</summary>
    Private Function CountsValue(ByVal frm As SK_FrmInvCamnt, ByVal counts As String) As Double
        Dim parts() As String = Split(Trim(counts), " ")
        Dim notes() As Object = Denominations(frm)
        Dim total As Double
        For i As Integer = 0 To Math.Min(parts.Length, notes.Length) - 1
            total += Val(parts(i)) * Val(notes(i)(2).Text)
        Next
        Return total
    End Function

    Private Function PayTable(ByVal frm As SK_FrmInvCamnt) As DataTable
        Return TryCast(frm.dgvPaymentInfo.DataSource, DataTable)
    End Function

    ''' <summary>Loads the settings of the box and the lines already saved on Text1/Text7.</summary>
    Public Sub asLoadInvAmnt(ByVal frm As SK_FrmInvCamnt)
        frm.mnuStopOnCurrencyDenomination.Checked = Val(ReadParameter("STOPONCURRENC")) = 1
        frm.mnuAutoShowAmountRefund.Checked = Val(ReadParameter("AUTOSHOWAMOUNTREFUND")) = 1
        frm.lblEditMode.Text = "0"
        Dim dt As DataTable = FillTable("select transdetail, camount, amtreceived, amtrefund, defacc, detail, detailrefund from rscollectiondetail where invno=? and invtype=?", frm.Text1.Text, frm.Text7.Text)
        Dim lines As DataTable = NewPayTable()
        For Each r As DataRow In dt.Rows
            lines.Rows.Add(Split(r("transdetail") & "", "|")(0), Val(r("camount") & ""), Val(r("amtreceived") & ""), Val(r("amtrefund") & ""),
                           r("defacc") & "", r("transdetail") & "", r("detail") & "", r("detailrefund") & "")
        Next
        frm.dgvPaymentInfo.DataSource = lines
        mpShowPayGrid(frm)
        frm.lblOldPaidAmount.Text = frm.lblTotAmountCollected.Text
        frm.txtAmtCollected.Text = frm.lblTotAmountCollected.Text
        Dim defaultMode As String = ReadParameter("CURRENCYDEFAULT")
        For Each item As ToolStripItem In frm.mnuPayMode.DropDownItems
            If TypeOf item Is ToolStripMenuItem Then CType(item, ToolStripMenuItem).Checked = (item.Text = defaultMode)
        Next
        If defaultMode <> "" AndAlso defaultMode <> frm.mnuBlank.Text AndAlso lines.Rows.Count = 0 Then frm.Text10.Text = defaultMode
    End Sub

    Private Function NewPayTable() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Mode", GetType(String))
        dt.Columns.Add("Amount", GetType(Double))
        dt.Columns.Add("Amt Received", GetType(Double))
        dt.Columns.Add("Amt Refund", GetType(Double))
        dt.Columns.Add("Code", GetType(String))
        dt.Columns.Add("TransDetail", GetType(String))
        dt.Columns.Add("Detail", GetType(String))
        dt.Columns.Add("DetailRefund", GetType(String))
        Return dt
    End Function

    ''' <summary>Totals of the payment lines into the collected/received/refund labels.</summary>
    Public Sub mpShowPayGrid(ByVal frm As SK_FrmInvCamnt)
        Dim dt As DataTable = PayTable(frm)
        If dt Is Nothing Then
            dt = NewPayTable()
            frm.dgvPaymentInfo.DataSource = dt
        End If
        For Each hidden As String In {"TransDetail", "Detail", "DetailRefund"}
            If frm.dgvPaymentInfo.Columns.Contains(hidden) Then frm.dgvPaymentInfo.Columns(hidden).Visible = False
        Next
        Dim collected, received, refund As Double
        For Each r As DataRow In dt.Rows
            collected += Val(r("Amount") & "")
            received += Val(r("Amt Received") & "")
            refund += Val(r("Amt Refund") & "")
        Next
        frm.lblTotAmountCollected.Text = Format(collected, "########0.00")
        frm.lblTotAmtReceived.Text = Format(received, "########0.00")
        frm.lblTotAmtRefund.Text = Format(refund, "########0.00")
    End Sub

    ''' <summary>
    ''' Takes the line being entered (txtAmount under the mode in Text10) into the payment lines.
    ''' Nothing entered passes; an amount without a mode is refused.
    ''' </summary>
    Public Function SK_AcceptInvAmountOk(ByVal frm As SK_FrmInvCamnt) As Boolean
        If Val(frm.txtAmount.Text) = 0 Then Return True
        Dim mode As String = Trim(frm.Text10.Text).ToUpper
        If mode = "" Then
            MsgBox("Select the mode of payment.", MsgBoxStyle.Information, "Currency Box")
            Return False
        End If
        Dim amount As Double = Val(frm.txtAmount.Text)
        Dim received As Double = amount
        Dim refund As Double = 0
        Dim code As String = CStr(Val(frm.lblDefAccCode.Text))
        Dim transDetail As String
        Dim detail As String = ""
        Dim detailRefund As String = ""
        If mode = "CASH" Then
            received = Val(frm.txtAmtReceived.Text)
            refund = Val(frm.txtAmtRefund.Text)
            frm.mpCalculatePayAmtCash()
            frm.mpCalculateRefundAmt()
            detail = Trim(frm.Text6.Text)
            detailRefund = Trim(frm.Text13.Text)
            transDetail = mode & "||||"
        ElseIf mode = "WALLET" OrElse mode = "UPI" Then
            code = CStr(Val(frm.lblwalletcode.Text))
            transDetail = mode & "|" & frm.txtRefNo.Text & "|" & frm.txtWDate.Text & "|" & frm.txtWalletName.Text & "|"
        Else
            transDetail = mode & "|" & frm.Text9.Text & "|" & frm.MaskEdBox2.Text & "|" & frm.Text11.Text & "|" & frm.Text8.Text
        End If
        mpShowPayGrid(frm)
        PayTable(frm).Rows.Add(mode, amount, received, refund, code, transDetail, detail, detailRefund)
        mpShowPayGrid(frm)
        frm.lblEditMode.Text = "0"
        clearAllDenomiation(frm)
        frm.txtAmount.Text = ""
        frm.txtAmtReceived.Text = ""
        frm.txtAmtRefund.Text = ""
        frm.Text9.Text = ""
        frm.Text8.Text = ""
        frm.Text11.Text = ""
        frm.txtRefNo.Text = ""
        frm.txtAmtCollected.Text = frm.lblTotAmountCollected.Text
        Return True
    End Function

    ''' <summary>
    ''' Accepts the box: takes in a line still being entered, replaces the document's saved
    ''' collection lines with the ones shown and closes the box. A view-only box only closes.
    ''' </summary>
    Public Sub SK_AcceptInvAmount(ByVal frm As SK_FrmInvCamnt)
        If Convert.ToString(frm.Tag) <> "CURRENCY_VIEW_ONLY" Then
            If Not SK_AcceptInvAmountOk(frm) Then Exit Sub
            Execute("delete from rscollectiondetail where invno=? and invtype=?", frm.Text1.Text, frm.Text7.Text)
            For Each r As DataRow In PayTable(frm).Rows
                Execute("insert into rscollectiondetail (invno, invtype, camount, amtreceived, amtrefund, defacc, transdetail, detail, detailrefund, mopdate) values (?,?,?,?,?,?,?,?,?,?)",
                        frm.Text1.Text, frm.Text7.Text, r("Amount"), r("Amt Received"), r("Amt Refund"), r("Code") & "", r("TransDetail") & "", r("Detail") & "", r("DetailRefund") & "", Date.Today)
            Next
            frm.txtAmtCollected.Text = frm.lblTotAmountCollected.Text
        End If
        frm.Hide()
    End Sub

    ''' <summary>True while "Stop On Currency Denomination" is set.</summary>
    Public Function asCheckCurrencyStop(ByVal frm As SK_FrmInvCamnt) As Boolean
        Return frm.mnuStopOnCurrencyDenomination.Checked
    End Function

    ''' <summary>
    ''' With the denomination stop set, the cash received and refunded (lines and the line being
    ''' entered) must match the notes counted for them.
    ''' </summary>
    Public Function asCheckCurrencyStatus(ByVal frm As SK_FrmInvCamnt) As Boolean
        If Not asCheckCurrencyStop(frm) Then Return True
        Dim cash, notes As Double
        For Each r As DataRow In PayTable(frm).Rows
            If UCase(r("Mode") & "") = "CASH" Then
                cash += Val(r("Amt Received") & "") - Val(r("Amt Refund") & "")
                notes += CountsValue(frm, r("Detail") & "") - CountsValue(frm, r("DetailRefund") & "")
            End If
        Next
        If Trim(frm.Text10.Text).ToUpper = "CASH" AndAlso Val(frm.txtAmount.Text) > 0 Then
            cash += Val(frm.txtAmtReceived.Text) - Val(frm.txtAmtRefund.Text)
            notes += Val(frm.mpCalculatePayAmtCash()) - Val(frm.mpCalculateRefundAmt())
        End If
        If cash <> notes Then
            MsgBox("Currency denomination (" & Format(notes, "########0.00") & ") does not match the cash collected (" & Format(cash, "########0.00") & ").", MsgBoxStyle.Information, "Currency Box")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Keeps the AUTODENOMINATION setting as the check box shows it.</summary>
    Public Sub chkAutoCurrencyDeno(ByVal frm As SK_FrmInvCamnt)
        mpSaveAccInfoMulti("AUTODENOMINATION", IIf(frm.chkAutoCurrencyDeno.Checked, 1, 0))
    End Sub

    ''' <summary>Value of the notes counted as received.</summary>
    Public Function returnCurrencyAmtRecieved(ByVal frm As SK_FrmInvCamnt) As String
        Return frm.mpCalculatePayAmtCash()
    End Function

    Public Sub clearAllDenomiation(ByVal frm As SK_FrmInvCamnt)
        For Each d As Object() In Denominations(frm)
            d(0).Text = ""
            d(1).Text = ""
        Next
    End Sub

    ''' <summary>Counts the notes for amount, largest first (2750 = 2000 + 500 + 200 + 50).</summary>
    Public Sub AmountAutoFill(ByVal frm As SK_FrmInvCamnt, ByVal amount As Integer)
        For Each d As Object() In Denominations(frm)
            Dim value As Integer = CInt(Val(d(2).Text))
            If value > 0 AndAlso amount >= value Then
                d(0).Text = CStr(amount \ value)
                amount = amount Mod value
            End If
        Next
    End Sub

    ''' <summary>Balance still to collect in Label5; a negative one is shown as "To Refund".</summary>
    Public Sub SK_GetBalAmount(ByVal frm As SK_FrmInvCamnt)
        Dim balance As Double = Val(frm.txtInvAmt.Text) - Val(frm.txtAmtCollected.Text)
        frm.Label15.Text = If(balance < 0, "To Refund", "Balance ")
        frm.Label5.Text = Format(Math.Abs(balance), "########0.00")
    End Sub

    ''' <summary>The note boxes (Frame2) are open for cash (1) and closed otherwise (0).</summary>
    Public Sub mpEnableDisableCurrency(ByVal frm As SK_FrmInvCamnt, ByVal flag As Integer)
        frm.Frame2.Enabled = (flag = 1)
    End Sub

    ''' <summary>The default pay mode is one choice: the other items of the menu are unticked.</summary>
    Public Sub asSetObjCurrency(ByVal frm As SK_FrmInvCamnt, ByVal item As ToolStripMenuItem)
        For Each other As ToolStripItem In frm.mnuPayMode.DropDownItems
            If TypeOf other Is ToolStripMenuItem AndAlso other IsNot item Then CType(other, ToolStripMenuItem).Checked = False
        Next
    End Sub

    ''' <summary>The line being entered takes the amount still to collect.</summary>
    Public Sub mpSetDefaultPayAmount(ByVal frm As SK_FrmInvCamnt)
        Dim balance As Double = Val(frm.txtInvAmt.Text) - Val(frm.lblTotAmountCollected.Text)
        frm.txtAmount.Text = If(balance > 0, Format(balance, "########0.00"), "")
    End Sub

    ''' <summary>No mode: no line is being entered, so the box shows what the lines hold.</summary>
    Public Sub mpSetDefaultBalanceAndOther(ByVal frm As SK_FrmInvCamnt)
        frm.txtAmount.Text = ""
        frm.txtAmtReceived.Text = ""
        frm.txtAmtRefund.Text = ""
        frm.txtAmtCollected.Text = frm.lblTotAmountCollected.Text
        SK_GetBalAmount(frm)
    End Sub

    ''' <summary>
    ''' Accounts for a mode into cmbDefAcc (value/text, first row SELECT): cash group 16, wallet 36,
    ''' UPI 37, any other mode the bank group 17, each with its sub-groups.
    ''' </summary>
    Public Sub mpAccDetailsCombo(ByVal frm As SK_FrmInvCamnt, ByVal mode As String)
        Dim group As Integer
        Select Case Trim(mode).ToUpper
            Case "CASH" : group = 16
            Case "WALLET" : group = 36
            Case "UPI" : group = 37
            Case Else : group = 17
        End Select
        Dim dt As DataTable = FillTable("select cstr(pcode) as [value], pname as [text] from party where accounttype in (select groupaccno from groupaccount where groupaccno=? or groupunder=?) order by pname", group, group)
        Dim first As DataRow = dt.NewRow()
        first("value") = "0"
        first("text") = "SELECT"
        dt.Rows.InsertAt(first, 0)
        frm.cmbDefAcc.DisplayMember = "text"
        frm.cmbDefAcc.ValueMember = "value"
        frm.cmbDefAcc.DataSource = dt
    End Sub

    ''' <summary>
    ''' Shows the default account saved for the mode (parameter2 DEFAULT&lt;MODE&gt;ACCOUNT) in
    ''' lblDefAccCode/lblDefAcc; flag 1 also selects it in cmbDefAcc.
    ''' </summary>
    Public Sub ShowDefaultAccInfoMulti(ByVal frm As SK_FrmInvCamnt, ByVal mode As String, ByVal flag As Integer)
        Dim code As Double = Val(ReadParameter("DEFAULT" & Trim(mode).ToUpper & "ACCOUNT"))
        Dim dt As DataTable = FillTable("select pname from party where pcode=?", code)
        If code = 0 OrElse dt.Rows.Count = 0 Then
            frm.lblDefAccCode.Text = "0"
            frm.lblDefAcc.Text = ""
            Exit Sub
        End If
        frm.lblDefAccCode.Text = CStr(code)
        frm.lblDefAcc.Text = dt.Rows(0)("pname") & ""
        If flag = 1 AndAlso frm.cmbDefAcc.DataSource IsNot Nothing Then frm.cmbDefAcc.SelectedValue = CStr(code)
    End Sub

    ''' <summary>As ShowDefaultAccInfoMulti, and the account is shown as the label again.</summary>
    Public Sub ShowDefaultAccInfo(ByVal frm As SK_FrmInvCamnt, ByVal mode As String, ByVal flag As Integer)
        ShowDefaultAccInfoMulti(frm, mode, flag)
        frm.lblDefAcc.Visible = True
        frm.lblDefAcc.BringToFront()
    End Sub

    ''' <summary>Stores a value under fieldName in parameter2 (update, or insert when absent).</summary>
    Public Sub mpSaveAccInfoMulti(ByVal fieldName As String, ByVal code As Object)
        If FillTable("select fieldname1 from parameter2 where ucase(fieldname1)=?", fieldName.ToUpper).Rows.Count > 0 Then
            Execute("update parameter2 set fieldvalue1=? where ucase(fieldname1)=?", CStr(code), fieldName.ToUpper)
        Else
            Execute("insert into parameter2 (fieldname1, fieldvalue1) values (?,?)", fieldName, CStr(code))
        End If
    End Sub

    Private Function LineAt(ByVal frm As SK_FrmInvCamnt, ByVal rowIndex As Integer) As DataRow
        If rowIndex < 0 OrElse rowIndex >= frm.dgvPaymentInfo.Rows.Count Then Return Nothing
        Dim view As DataRowView = TryCast(frm.dgvPaymentInfo.Rows(rowIndex).DataBoundItem, DataRowView)
        Return If(view Is Nothing, Nothing, view.Row)
    End Function

    ''' <summary>Removes the payment lines at the given grid rows.</summary>
    Public Sub mpDeleteSelectedCollections(ByVal frm As SK_FrmInvCamnt, ByVal rows As List(Of Integer))
        Dim lines As New List(Of DataRow)
        For Each i As Integer In rows
            Dim line As DataRow = LineAt(frm, i)
            If line IsNot Nothing Then lines.Add(line)
        Next
        For Each line As DataRow In lines
            line.Table.Rows.Remove(line)
        Next
        mpShowPayGrid(frm)
        frm.txtAmtCollected.Text = frm.lblTotAmountCollected.Text
    End Sub

    ''' <summary>Takes a payment line back into the entry boxes; OK or accept adds it again.</summary>
    Public Sub mpEditCollection(ByVal frm As SK_FrmInvCamnt, ByVal rowIndex As Integer, ByVal flag As Integer)
        Dim line As DataRow = LineAt(frm, rowIndex)
        If line Is Nothing Then Exit Sub
        Dim parts() As String = Split(line("TransDetail") & "||||", "|")
        Dim received() As String = Split(Trim(line("Detail") & ""), " ")
        Dim refunded() As String = Split(Trim(line("DetailRefund") & ""), " ")
        Dim amount As Double = Val(line("Amount") & "")
        Dim amtReceived As Double = Val(line("Amt Received") & "")
        Dim amtRefund As Double = Val(line("Amt Refund") & "")
        Dim mode As String = line("Mode") & ""
        Dim code As String = line("Code") & ""
        line.Table.Rows.Remove(line)
        mpShowPayGrid(frm)
        frm.lblEditMode.Text = "1"
        frm.Text10.Text = mode
        If mode = "WALLET" OrElse mode = "UPI" Then
            frm.txtRefNo.Text = parts(1)
            frm.txtWalletName.Text = parts(3)
            frm.lblwalletcode.Text = code
        ElseIf mode <> "CASH" Then
            frm.Text9.Text = parts(1)
            frm.MaskEdBox2.Text = parts(2)
            frm.Text11.Text = parts(3)
            frm.Text8.Text = parts(4)
            frm.lblDefAccCode.Text = code
        End If
        Dim notes() As Object = Denominations(frm)
        For i As Integer = 0 To notes.Length - 1
            notes(i)(0).Text = If(i < received.Length AndAlso Val(received(i)) > 0, received(i), "")
            notes(i)(1).Text = If(i < refunded.Length AndAlso Val(refunded(i)) > 0, refunded(i), "")
        Next
        frm.txtAmount.Text = Format(amount, "########0.00")
        frm.txtAmtReceived.Text = Format(amtReceived, "########0.00")
        frm.txtAmtRefund.Text = Format(amtRefund, "########0.00")
    End Sub
End Module
