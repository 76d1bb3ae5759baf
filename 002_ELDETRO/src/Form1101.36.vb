' Event handlers and helpers for the transfer-out (TOUT) sales form. They fill party details from
' the party table, from the cached PartyTableAll or from the latest transfer-out bill for a mobile
' number, and drive the F2 quantity popup. On the way to that popup, cash discounts are merged
' into the popup data and placement is done on the UI thread. When a party is missing they can
' create one, either directly in the party table and cache or through the party entry form. Most
' handlers run under On Error Resume Next, so a failing step is skipped and later steps still run.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Imports pmsCommonNet4v2.PmsGuidSourceMain
Imports pmsCommonNet4v2.PmsGuidSource
Imports pmsCommonNet4v2.PmsGuidSourceMain.PmsSales
Imports PmsEngToHinConverterNet4v2.Module1
Partial Class Form1101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fixed size kept for the patient control while it sits inside Frame5; see
    ''' PmsUCPatientDetail_Resize.
    ''' </summary>
    Private Const asToutPatientRowWidth As Integer = 531
    Private Const asToutPatientRowHeight As Integer = 25

    Public WithEvents PmsUCPatient1 As pmsUCPatientDetail

    ''' <summary>
    ''' Looks up the party whose pcode is Val(Text99.Text); non-numeric text gives 0. If a row is
    ''' found, its bstno, state, statecode and city are copied to the form. Under On Error Resume
    ''' Next a failing assignment, such as a null field, is skipped and the remaining fields are
    ''' still filled.
    ''' </summary>
    Private Sub Text99_TextChanged(sender As Object, e As EventArgs) Handles Text99.TextChanged
        On Error Resume Next
        Dim str As String = String.Empty
        str = "select * from party where pcode=?"
        Dim mycomm As OleDbCommand = New OleDbCommand(str, G_OleCon)
        mycomm.Parameters.AddWithValue("@pcode", Val(Text99.Text))
        Dim myread As OleDbDataReader = mycomm.ExecuteReader
        If myread.HasRows = True Then
            myread.Read()
            Label65.Text = myread.Item("bstno")
            txtCommon(4).Text = myread.Item("state")
            txtCommon(5).Text = myread.Item("statecode")
            Text3.Text = myread.Item("city")
        End If
        myread.Close()
        mycomm.Dispose()
    End Sub

    Private Sub Text3_GotFocus(sender As Object, e As EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        Text3.SelectAll()
    End Sub

    Private Sub txtSalePlan_GotFocus(sender As Object, e As EventArgs) Handles txtSalePlan.GotFocus
        On Error Resume Next
        TextSelect(txtSalePlan)

    End Sub
    Private Sub Combo17_GotFocus(sender As Object, e As EventArgs) Handles Combo17.GotFocus
        On Error Resume Next
        Combo17.SelectAll()
    End Sub

    Private Sub Text21_GotFocus(sender As Object, e As EventArgs) Handles Text21.GotFocus
        On Error Resume Next
        Text21.SelectAll()
    End Sub

    Private Sub Combo7_GotFocus(sender As Object, e As EventArgs) Handles Combo7.GotFocus
        On Error Resume Next
        Combo7.SelectAll()
    End Sub

    Private Sub Text42_GotFocus(sender As Object, e As EventArgs) Handles Text42.GotFocus
        On Error Resume Next
        Text42.SelectAll()
    End Sub

    Private Sub Text41_GotFocus(sender As Object, e As EventArgs) Handles Text41.GotFocus
        On Error Resume Next
        Text41.SelectAll()
    End Sub

    Private Sub Text13_GotFocus(sender As Object, e As EventArgs) Handles Text13.GotFocus
        On Error Resume Next
        Text13.SelectAll()
    End Sub

    Private Sub Text43_GotFocus(sender As Object, e As EventArgs) Handles Text43.GotFocus
        On Error Resume Next
        Text43.SelectAll()
    End Sub

    Private Sub Text23_GotFocus(sender As Object, e As EventArgs) Handles Text23.GotFocus
        On Error Resume Next
        Text23.SelectAll()
        ' The quantity popup is shown only when the saleautoshowqtyf2 parameter is on and the
        ' popup itself is flagged "1" in AccessibleDescription.
        If GetParameterDataTable("saleautoshowqtyf2", False, 0) = True Then
            If PmsSaleQuantityF2F3.AccessibleDescription = "1" Then
                PmsSaleQuantityF2F3.Visible = True
            End If
        End If
        pmsStopRepeatedExecutionDoubleType(Text23, True, False)
    End Sub

    Private Sub Text19_GotFocus(sender As Object, e As EventArgs) Handles Text19.GotFocus
        On Error Resume Next
        Text19.SelectAll()

    End Sub

    Private Sub Text45_GotFocus(sender As Object, e As EventArgs) Handles Text45.GotFocus
        On Error Resume Next
        Text45.SelectAll()
    End Sub

    Private Sub Text9_GotFocus(sender As Object, e As EventArgs) Handles Text9.GotFocus
        On Error Resume Next
        Text9.SelectAll()
    End Sub

    Private Sub Text10_TextChanged(sender As Object, e As EventArgs) Handles Text10.TextChanged
        If Val(Text14.Text) = 0 Then Exit Sub

    End Sub

    Private Sub Text40_TextChanged(sender As Object, e As EventArgs) Handles Text40.TextChanged
        If Val(Text14.Text) = 0 Then Exit Sub


    End Sub


    ''' <summary>
    ''' Insert triggers Command8. When the salespersonshow parameter is 2, PageDown (Keys.Next)
    ''' first runs the Text23 validation and then clicks Command1.
    ''' </summary>
    Private Sub Combo17_KeyDown(sender As Object, e As KeyEventArgs) Handles Combo17.KeyDown
        If e.KeyCode = Keys.Insert Then Command8.PerformClick()
        If GetParameterDataTable("salespersonshow", False, 0) = 2 Then
            If e.KeyCode = Keys.Next Then
                Me.Text23_Validating(Text23, New System.ComponentModel.CancelEventArgs())
                Command1.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Must stay paired with ToutBtnAddHandle. Each AddHandler adds another subscription, so adding
    ''' twice without removing makes each click run the handler twice.
    ''' </summary>
    Private Sub ToutBtnRemoveHandle()
        RemoveHandler Command2.Click, AddressOf Command2_Click
        RemoveHandler Command4.Click, AddressOf Command4_Click
        RemoveHandler Command18.Click, AddressOf Command18_Click
    End Sub
    Private Sub ToutBtnAddHandle()
        AddHandler Command2.Click, AddressOf Command2_Click
        AddHandler Command4.Click, AddressOf Command4_Click
        AddHandler Command18.Click, AddressOf Command18_Click
    End Sub

    ''' <summary>
    ''' Finds the party's district in the cached PartyTableAll, then maps district to area to state
    ''' through the joins. The state number is stored in partyState, or 0 when no state matches. If
    ''' the party is not in the cache, partyState is left unchanged.
    ''' </summary>
    Private Function getPartyStateCodeForDiscount(ByVal pcode As Integer) As Integer
        On Error Resume Next
        ' Pauses the calling thread for one second before the lookup.
        System.Threading.Thread.Sleep(1000)
        Dim SqlStr As String = String.Empty
        Dim dt As New DataTable
        Dim DistrictCode As Integer

        Dim PartyDetail As New DataTable
        PartyDetail = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & pcode.ToString, "")
        If PartyDetail.Rows.Count = 0 Then PartyDetail.Dispose() : Return Nothing
        DistrictCode = Val(PartyDetail.Rows(0).Item("partydistrict").ToString)
        PartyDetail.Dispose()


        ' The district code is numeric (from Val), so concatenating it into the WHERE clause
        ' yields a number literal.
        SqlStr = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano)  where district.districtno=" & DistrictCode.ToString
        Dim adpt As New OleDbDataAdapter(SqlStr, ADOStrcnn)
        adpt.Fill(dt)

        Dim PartyCode As Integer = 0
        If dt.Rows.Count > 0 Then
            PartyCode = dt.Rows(0).Item("stateno")
            Me.partyState = PartyCode
        Else
            Me.partyState = 0
        End If

    End Function
    Private Sub txtMobileNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then KeyF(e)
    End Sub
    Private Sub txtMobileNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMobileNo.KeyDown
        On Error Resume Next
        ' And is applied after =, so this reads as Control held and key E. Ctrl+E loads the latest
        ' bill for the typed number; every other key goes to Keyb.
        If e.Control And e.KeyCode = Keys.E Then
            If txtMobileNo.Text.Trim = "" Then Exit Sub
            LoadLatestTransferOutDetailsByMobileForCtrlE(txtMobileNo.Text.Trim)
        Else
            Keyb(e)
        End If
    End Sub
    Private Sub LoadLatestTransferOutDetailsByMobileForCtrlE(ByVal mobileNo As String)
        On Error Resume Next
        If mobileNo.Trim = "" Then Exit Sub
        Dim dt As DataTable
        ' TOP 1 combined with descending invoice date, time and number picks the most recent
        ' transfer-out for this phone. With GST active, the state name comes from statemaster
        ' joined on party.statecode; otherwise party.state is used.
        Dim sql As String = "SELECT TOP 1 transferout.pcode, transferout.phone1, transferout.address1, transferout.address2, transferout.billingon, transferout.invoicetype, party.pname, party.city, party.statecode, party.bstno, party.gstintype, party.less, " & IIf(pmsGSTActive, "statemaster.statename", "party.state") & " as statename " & _
                            "FROM (transferout LEFT JOIN party ON transferout.pcode = party.pcode) " & IIf(pmsGSTActive, "LEFT JOIN statemaster ON party.statecode = statemaster.statecode ", "") & _
                            "WHERE transferout.phone1='" & mobileNo.Replace("'", "''") & "' " & _
                            "ORDER BY transferout.invdate DESC, transferout.invtime DESC, transferout.invno DESC"
        dt = pmsFillDataTable(sql, G_Con.ConnectionString)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
        Dim pcodeVal As Long = Val(dt.Rows(0).Item("pcode").ToString)
        ' A bill whose party code is missing or not positive is ignored, so the form is not
        ' changed.
        If pcodeVal <= 0 Then Exit Sub
        ApplyLatestTransferOutDetailsByMobileCtrlE(dt.Rows(0), mobileNo)
    End Sub
    Private Sub ApplyLatestTransferOutDetailsByMobileCtrlE(ByVal dr As DataRow, ByVal mobileNo As String)
        On Error Resume Next
        Dim pcodeStr As String = dr.Item("pcode").ToString.Trim
        If pcodeStr = "" Then Exit Sub
        ' The party is switched first, and then the bill's address, billing and phone values are
        ' written over what that switch filled in.
        aschngparty_tout(pcodeStr)
        Text2.Text = dr.Item("address1").ToString
        Text3.Text = dr.Item("address2").ToString
        Combo25.Text = dr.Item("billingon").ToString

        If dr.Item("phone1").ToString.Trim <> "" Then
            txtMobileNo.Text = dr.Item("phone1").ToString.Trim
        Else
            txtMobileNo.Text = mobileNo
        End If

        ' Invoice type 1 selects Cash and 2 selects Credit; any other value leaves Combo9 as it
        ' is.
        If Val(dr.Item("invoicetype").ToString) = 1 Then
            Combo9.Text = "Cash"
        ElseIf Val(dr.Item("invoicetype").ToString) = 2 Then
            Combo9.Text = "Credit"
        End If
    End Sub
    Private Sub txtMobileNo_Enter(sender As Object, e As EventArgs) Handles txtMobileNo.Enter
        On Error Resume Next
        If sectorId = 5 Then
            Dim c As New pmsClsMultiUnit_UC()
        End If
    End Sub
    Private Sub Label26_Click(sender As Object, e As EventArgs) Handles Label26.Click
        Dim c As New pmsClsMultiUnit_UC()
    End Sub
    Private Sub PmsUCPatientDetail_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Setting Width or Height inside Resize raises Resize again. Comparing first means the
        ' second pass changes nothing, which ends the repeat. Outside Frame5 the size is forced
        ' only in full-screen mode.
        If PmsUCPatient1.Parent Is Frame5 Then
            If PmsUCPatient1.Width <> asToutPatientRowWidth Then PmsUCPatient1.Width = asToutPatientRowWidth
            If PmsUCPatient1.Height <> asToutPatientRowHeight Then PmsUCPatient1.Height = asToutPatientRowHeight
        ElseIf PMSFullScreen = True Then
            PmsUCPatient1.Width = 580
            PmsUCPatient1.Height = 66
        End If
    End Sub
    Private Sub PmsUCMultiUnit1_KeyDown(sender As Object, e As KeyEventArgs) Handles PmsUCMultiUnit1.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    Private Sub PmsUCMultiUnit1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PmsUCMultiUnit1.KeyPress
        On Error Resume Next
        ' Enter moves on only when the grid's current cell is in its last column, so Enter in
        ' earlier columns stays inside the grid.
        If Asc(e.KeyChar) = 13 Then
            If PmsUCMultiUnit1.dg.CurrentCell.ColumnIndex = PmsUCMultiUnit1.dg.Columns.Count - 1 Then
                KeyF(e)

            End If
        End If
    End Sub

    Public Sub kkktout()
        ' Moves focus to the next tab-stop control, including nested ones, and wraps from the last
        ' control back to the first.
        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    Public Delegate Sub setDetailCallBack(ByVal retVal As Dictionary(Of String, Object))

    ''' <summary>
    ''' Places the quantity popup at an offset from Frame5, using larger offsets in full-screen
    ''' mode. Example: with Frame5 at Top 10 and Left 20 in normal mode, the popup goes to 235, 320.
    ''' </summary>
    Private Sub setDetail(ByVal retVal As Dictionary(Of String, Object))
        On Error Resume Next
        Dim popupTop, popupLeft As Integer
        If PMSFullScreen = False Then
            popupTop = Me.Frame5.Top + 225
            popupLeft = Me.Frame5.Left + 300
        Else
            popupTop = Me.Frame5.Top + 240
            popupLeft = Me.Frame5.Left + 550
        End If
        objQtyF2.asLoadSaleQtyF2(retVal, PmsSaleQuantityF2F3, popupTop, popupLeft)
    End Sub
    Private Sub dmRunF2Function()
        On Error Resume Next
        ' Loads the popup data for the current party and product codes, which are held in the
        ' AccessibleDescription of TextParty and TextPrd.
        Dim dt As Dictionary(Of String, Object) = objQtyF2.asLoadSaleQtyF2DataTable("TOUT", TextParty.AccessibleDescription, TextPrd.AccessibleDescription, _
        GetParameterDataTable("multidiscount", False, 0), True, True, PmsSaleQuantityF2F3.lblInv.Tag)
        If dt IsNot Nothing Then
            If dt.Count = 0 Then Exit Sub
            dmApplyCashDiscountToQtyPopup(dt)
            Dim setDetailOBJ As New setDetailCallBack(AddressOf setDetail)
            ' Invoke runs setDetail on the form's UI thread, so this method can also be called
            ' from a worker thread. The dictionary already carries the cash discounts at that
            ' point.
            Me.Invoke(setDetailOBJ, New Object() {dt})

        End If
    End Sub

    ''' <summary>
    ''' Works only for Cash bills, matched trimmed and case-insensitively. An existing non-zero
    ''' "dis" is kept. Otherwise dis1 and dis2 are filled from the party/product cash discounts and
    ''' "dis" becomes their joined form. The dictionary is changed in place.
    ''' </summary>
    Private Sub dmApplyCashDiscountToQtyPopup(ByRef retVal As Dictionary(Of String, Object))
        On Error Resume Next
        If retVal Is Nothing Then
        Else
            If Combo9.Text.Trim.ToUpper = "CASH" Then
                If retVal.ContainsKey("dis") = True Then
                    ' The plus sign is removed before Val. "0+0" becomes "00", which is 0, so the
                    ' cash discount is applied. "2+0" becomes "20", which is non-zero, so the
                    ' existing discount is kept.
                    If Val(retVal("dis").ToString.Replace("+", "")) <> 0 Then Exit Sub
                End If
                Dim partyCode As Integer = Val(TextParty.AccessibleDescription)
                ' Falls back to the party text parsed by Cutting when no code is stored on
                ' TextParty.
                If partyCode = 0 Then partyCode = Val(Cutting(TextParty))
                Dim prdCode As Integer = Val(TextPrd.AccessibleDescription)
                If partyCode = 0 Or prdCode = 0 Then Exit Sub
                Dim dishCash As Double = asReturnCash1DisForTout(partyCode, prdCode)
                Dim dishCash2 As Double = asReturnCash2DisForTout(partyCode, prdCode)
                If retVal.ContainsKey("dis1") = True Then
                    retVal("dis1") = Format(dishCash, "########0.00##")
                Else
                    retVal.Add("dis1", Format(dishCash, "########0.00##"))
                End If
                If retVal.ContainsKey("dis2") = True Then
                    retVal("dis2") = Format(dishCash2, "########0.00##")
                Else
                    retVal.Add("dis2", Format(dishCash2, "########0.00##"))
                End If
                ' The format gives at least two and at most four decimals. For example, 2.5 and
                ' 1.125 give "2.50+1.125".
                Dim dis As String = Format(dishCash, "########0.00##") & "+" & Format(dishCash2, "########0.00##")
                If retVal.ContainsKey("dis") = True Then retVal("dis") = dis Else retVal.Add("dis", dis)
            End If
        End If
    End Sub
    Private Sub PmsSaleQuantityF2F3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PmsSaleQuantityF2F3.Resize
        If PMSFullScreen Then
            PmsSaleQuantityF2F3.Width = 450
            PmsSaleQuantityF2F3.Height = 124
        End If
    End Sub
    ''' <summary>
    ''' Asks whether to create the missing party. Skip (3) returns Nothing. Choice 1 inserts the
    ''' party and returns pcode, name and state code. Choice 2 opens the party entry form and
    ''' returns a one-item list holding "NEW". Any other choice returns Nothing.
    ''' </summary>
    Private Function dmCreateNewParty(newParty As String, acType As Integer) As List(Of String)
        On Error Resume Next
        Dim strResponse As String = String.Empty
        Dim newPcode As Short
        Dim str As String = String.Empty
        Dim rtnList As New List(Of String)
        ' The new party takes its state code from the current record of Mytable1000.
        Dim StateCode As String = Mytable1000.Fields("statecode").Value
        strResponse = newParty & " Party A/C Not Found." & vbCr & _
                        vbCr & "Do you want to create it?."
        Dim MsgBtns As String = ("&Create It,&Create It && Open A/C,&Skip")
        newPcode = ShowCustomeMsgBoxJK(strResponse, MsgBtns, "Party Not Found.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
        If newPcode = 3 Then 'Escape OR skip
            dmCreateNewParty = Nothing
        ElseIf newPcode = 1 Then '1 = data in party table
            Dim txt As New TextBox

            Dim lastPcode As Integer = 0
            ' The next free pcode is fetched before the insert, and the same number is used for
            ' the database row, the cache row and the returned list.
            lastPcode = SK_NewMultiIntSNo("pcode", "party", G_Con, Nothing, "")

            txt.Text = lastPcode
            str = "insert into party (pcode,pname,accounttype,statecode) values (?,?,?,?)"
            Dim mycomm As OleDbCommand = New OleDbCommand(str, G_OleCon)
            mycomm.Parameters.AddWithValue("@pcode", lastPcode)
            mycomm.Parameters.AddWithValue("@pname", If(newParty, String.Empty))
            mycomm.Parameters.AddWithValue("@accounttype", acType)
            mycomm.Parameters.AddWithValue("@statecode", If(StateCode, String.Empty))
            mycomm.ExecuteNonQuery()

            ' The temporary text box passes the new pcode to SK_CheckMultiIntSno.
            SK_CheckMultiIntSno(txt, txt, "pcode", "pname", "party", G_Con, "")

            Dim NewRw As DataRow = PartyTableAll.NewRow
            NewRw("Pcode") = lastPcode
            NewRw("pname") = newParty
            NewRw("accounttype") = acType
            NewRw("statecode") = StateCode
            ' The row is also added to the in-memory PartyTableAll, so cache lookups such as
            ' getPartyStateCodeForDiscount find the new party without a reload.
            PartyTableAll.Rows.Add(NewRw)
            pmsComputerPartyActivity(Val(lastPcode), "ADD")

            rtnList.Add(lastPcode) 'pcode
            rtnList.Add(newParty)  'pname
            rtnList.Add(StateCode) 'StateCode
            dmCreateNewParty = rtnList

        ElseIf newPcode = 2 Then
            ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
            PartyCre = 1
            ' These tab stops are turned off while the party entry form is in use.
            Combo17.TabStop = False
            Text5.TabStop = False
            Text6.TabStop = False
            txtTime.TabStop = False

            ' The party entry form is prefilled with the name, the state code (validated against
            ' StateMaster) and the Sundry Debtor group 1.
            Form16.Text2.Text = newParty
            Form16.Text6.Text = StateCode
            SK_Strvalidate(Form16.Text6, Form16.txtstateno, "StateCode", "statename", "StateMaster", G_Con, "")
            Form16.Combo2.Text = "PARTY(Sundry Deb)"
            Form16.TxtgroupNo.Text = "1"
            PartyCre = 5
            TextParty.Clear()
            Form16.Text2.Focus()
            MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs)
            ' Focus returns to TextParty only if PartyCre was reset to 0 during the menu call.
            If PartyCre = 0 Then TextParty.Focus()
            rtnList.Add("NEW") 'dummy pcode
            Form16.Activate()
            dmCreateNewParty = rtnList

        End If
    End Function
    ''' <summary>
    ''' Converts a discount percent given on MRP into the equal percent of the selling rate. For
    ''' example, MRP 200, rate 160 and 10% gives 20 off, which is 20/160*100 = 12.5% of the rate.
    ''' The result then goes through DecimalUpto24Num. A zero rate divides by zero.
    ''' </summary>
    Private Function calculateDiscountOnMRP(ByVal MRP As Double, ByVal Rate As Double, ByVal DisPer As Double) As Double
        Dim DiscAmt As Double = MRP * DisPer / 100
        DisPer = (DiscAmt / Rate) * 100
        Return DecimalUpto24Num(DisPer)
    End Function

End Class
