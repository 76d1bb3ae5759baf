' Handles several parts of the sale-entry form. It turns an entered sale rate into a rate without
' tax when the item's tax plan marks the rate as tax-inclusive. It opens the saved currency
' breakdown of cash invoices, and runs a party search on a typed name that feeds the selection
' grid and then moves keyboard focus along a set path. It loads quantity-discount details in the
' background, dropping any result that a newer request has made stale. It also holds a WebClient
' subclass that allows only HTTPS to one host, with timeouts and no redirects. The control Tags,
' the autoQtyF2 fields and the flag for focus after pressing Enter in the date box are the state
' these handlers share.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Threading
Imports System.Windows.Forms
Imports System.Web.Script.Serialization
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Class Form3
Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text8 shows the rate in use and txtCommon(2) keeps the rate as typed, and their Tags record
    ''' whether a conversion has been done. For example, with Text8 at 112 and a conversion result
    ''' of 100, the method leaves Text8 = "100", txtCommon(2) = "112", Text8.Tag = 112 and
    ''' txtCommon(2).Tag = 2. A second call then exits at the Tag checks, so the rate is not reduced
    ''' twice. The conversion works on the j_rate argument, not on the text of Text8.
    ''' </summary>
    Private Sub AutoCalculateTaxInclusiveRate(j_rate As Double, rr1 As String, MRP As Double)
        ' When the rate box, the original-rate box and its Tag are all zero, nothing has been
        ' entered or converted yet, so there is nothing to do.
        If Val(txtCommon(2).Text) = 0 And Val(Text8.Text) = 0 And Val(txtCommon(2).Tag) = 0 Then Exit Sub
        ' The tax plan table is cached on pms and loaded on first use. It is also reloaded below
        ' whenever it holds no rows, so an empty taxplan table is queried again on every call.
        If pms.dtMaster_TAXPlan Is Nothing Then
            pms.dtMaster_TAXPlan = New DataTable
            pms.dtMaster_TAXPlan.TableName = "pmsTaxPlan"
            pms.dtMaster_TAXPlan = KbModCommonForAll.pmsFillDataTable("select * from taxplan", pms.ADOStrcnn)
        End If
        If pms.dtMaster_TAXPlan.Rows.Count = 0 Then
            pms.dtMaster_TAXPlan.Clear()
            pms.dtMaster_TAXPlan = New DataTable
            pms.dtMaster_TAXPlan.TableName = "pmsTaxPlan"
            pms.dtMaster_TAXPlan = KbModCommonForAll.pmsFillDataTable("select * from taxplan", pms.ADOStrcnn)
        End If
        ' Single quotes are doubled so a tax name containing an apostrophe does not break the
        ' DataTable.Select filter. Matches are sorted by orderby, and only the first row is used.
        Dim TaxPlanRecord As DataRow() = pms.dtMaster_TAXPlan.Select("taxname='" & rr1.Trim.Replace("'", "''") & "'", "orderby")
        If TaxPlanRecord.Length > 0 Then
        Else
            Exit Sub
        End If
        ' No conversion is done unless the plan includes tax in the sale rate or in the MRP.
        If TaxPlanRecord(0)("InclusiveInSaleRate") = False And TaxPlanRecord(0)("InclusiveInMrp") = False Then Exit Sub
        ' Equal values in the two boxes mean the current rate is already the original, unconverted
        ' rate, so it is left untouched.
        If txtCommon(2).Text = Text8.Text Then Exit Sub
        If txtCommon(2).Text = Text8.Tag And Val(txtCommon(2).Tag) = 1 Then Exit Sub
        If txtCommon(2).Text = Text8.Tag And Val(txtCommon(2).Tag) = 2 Then Exit Sub
        Dim J_rate1 As Double
        J_rate1 = Val(Text8.Text)
        ' When the SHOWINCAFTERDISCOUNT parameter is set to 1, the variant that also takes the
        ' discount typed in txtDoInclusiveDiscount is used.
        Dim rs1 As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='SHOWINCAFTERDISCOUNT' AND FIELDVALUE1=1")
        If rs1.Length > 0 Then
            j_rate = SK_ModExtraReport_2.Sk_RateWithoutTax_250310_InclusiveAfterDiscount(j_rate, rr1, MRP, Val(txtDoInclusiveDiscount.Text))
        Else
            j_rate = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(j_rate, rr1, MRP)
        End If
        Text8.Text = pms.DecimalUpto24Num(j_rate)
        txtCommon(2).Text = J_rate1
        Text8.Tag = J_rate1
        txtCommon(2).Tag = 2
        Exit Sub
    End Sub


    ''' <summary>
    ''' Leave handlers reset the highlight colour set while a box had focus. Some of them ignore
    ''' errors through On Error Resume Next.
    ''' </summary>
    Private Sub Text37_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = Color.White
    End Sub
    Private Sub Text2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = Color.White
    End Sub
    Private Sub txtMobileNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMobileNo.Leave
        txtMobileNo.BackColor = Color.White
    End Sub
    Private Sub Text3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text3.Leave
        Text3.BackColor = Color.White
    End Sub
    Private Sub Text57_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text57.Leave
        On Error Resume Next
        Text57.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Turns a discount percent given on the MRP into the same money amount as a percent of Rate.
    ''' For example, MRP 200, Rate 160 and DisPer 10 give tdd = 20 and 20 / 160 * 100 = 12.5. A Rate
    ''' of 0 makes the division give Infinity, or NaN when the discount is also 0.
    ''' </summary>
    Private Function calculateDiscountOnMRP(ByVal MRP As Double, Rate As Double, DisPer As Double) As Double
        Dim tdd As Double
        tdd = MRP * DisPer / 100
        DisPer = tdd / Rate * 100
        calculateDiscountOnMRP = CDbl(pms.DecimalUpto24Num(DisPer))
    End Function

    ''' <summary>
    ''' The general quantity/amount discount is checked first with Text9 in mode 1, and with Text23
    ''' in mode 2 only if the first check fails. The label is set before the item details and the
    ''' distribution totals are reloaded.
    ''' </summary>
    Private Sub Text19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text19.GotFocus
        Dim rr As Boolean
        rr = Module7.asGeneralQtyAmountDiscount_180713(Me, Val(Text9.Text), 1)
        If Not rr Then
            rr = Module7.asGeneralQtyAmountDiscount_180713(Me, Val(Text23.Text), 2)
        End If

        If rr Then
            lblGeneralDiscount.Text = "YES"
        Else
            lblGeneralDiscount.Text = "NO"
        End If

        Call asLoadItemInformtion(Me)
        Call DistributionCalTotal(Me)
    End Sub

    ''' <summary>
    ''' The Cancel/Modify button text has its "&amp;" accelerator removed before the comparison, so
    ''' "&amp;Modify" matches. The box opens only for a cash invoice that already has rows in
    ''' RsCollectionDetail for this invoice number with a sale type. Errors are logged, not shown to
    ''' the user.
    ''' </summary>
    Private Sub btnViewCurrencyBox_Click(sender As Object, e As EventArgs) Handles btnViewCurrencyBox.Click
        Try
            If Not String.Equals(Command2.Text.Replace("&", "").Trim(), "Modify", StringComparison.OrdinalIgnoreCase) Then
                MsgBox("Currency Box can be viewed only in Modify mode.", MsgBoxStyle.Information, "Currency Box")
                Exit Sub
            End If

            If Not String.Equals(Combo9.Text.Trim(), "Cash", StringComparison.OrdinalIgnoreCase) Then
                MsgBox("Currency Box is available only for Cash invoices.", MsgBoxStyle.Information, "Currency Box")
                Exit Sub
            End If

            Dim dtCurrency As DataTable = KbModCommonForAll.pmsFillDataTable("SELECT CAmount FROM RsCollectionDetail WHERE Invno='" & Text5.Text.Trim().Replace("'", "''") & "' AND UCASE(Invtype)='SALE' ", G_Con.ConnectionString)
            If dtCurrency.Rows.Count = 0 Then
                MsgBox("No payment detail is saved for this invoice.", MsgBoxStyle.Information, "Currency Box")
                Exit Sub
            End If

            Dim p_Cash As Double = 0
            Dim mInvAmt As New SK_ModInvAmnt
            p_Cash = mInvAmt.pmsShowCurrencyBox(G_Con, Trim$(Text5.Text), Val(Text14.Text), CInt(Mytable328.Fields("showCurrencyBox").Value), "SALE", p_Cash, CLng(Val(txtPcode.Text)), txtMobileNo.Text, IIf(Command2.Text = "&Accept", True, False), 0, 0, "", True)
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("btnViewCurrencyBox_Click failed: " + ex.Message, "btnViewCurrencyBox_Click", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The button is hidden first, so a missing Mytable328, or an error while reading
    ''' showCurrencyBox (skipped by On Error Resume Next), leaves it hidden and disabled.
    ''' </summary>
    Private Sub UpdateCurrencyBoxButtonVisibility()
        On Error Resume Next

        btnViewCurrencyBox.Visible = False
        If Mytable328 Is Nothing Then Exit Sub

        btnViewCurrencyBox.Visible = (Val(Mytable328.Fields("showCurrencyBox").Value) > 0 AndAlso String.Equals(Combo9.Text.Trim(), "CASH", StringComparison.OrdinalIgnoreCase))
        btnViewCurrencyBox.Enabled = btnViewCurrencyBox.Visible
    End Sub

#Region " Sales Party Search Button Feature "

    ''' <summary>
    ''' These handlers are attached at run time instead of through Handles clauses. The search
    ''' permission is read again by each handler when it runs, not once at load. The one-millisecond
    ''' timer is only used to defer moving focus after Enter is pressed in the date box.
    ''' </summary>
    Private Sub Form3_PartySearchButtonFeature_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AddHandler BtnSearchText2.Click, AddressOf PartySearchButton_Click
        AddHandler Text2.KeyDown, AddressOf PartySearchText2_KeyDown
        If IsSalePartyNameTextSearchEnabled() Then
            ToolTip1.SetToolTip(Text2, "Enter party name and press Ctrl+E to search.")
        End If

        AddHandler Text6.Validated, AddressOf SaleDate_ValidatedForPartyNameSearch
        AddHandler Text6.KeyDown, AddressOf SaleDate_KeyDownForPartyNameSearch
        AddHandler Text37.KeyPress, AddressOf SaleRemarks_KeyPressForPartyNameSearch
        AddHandler Text57.KeyPress, AddressOf SaleDiscount_KeyPressForPartyNameSearch
        AddHandler Text42.KeyPress, AddressOf SaleScheme_KeyPressForPartyNameSearch

        AddHandler Command2.Click, AddressOf SaleAction_ClickFocusPartyNameSearch
        AddHandler Command4.Click, AddressOf SaleAction_ClickFocusPartyNameSearch
        AddHandler Command18.Click, AddressOf SaleAction_ClickFocusPartyNameSearch
        AddHandler Command17.Click, AddressOf SaleAction_ClickFocusPartyNameSearch

        AddHandler salePartySearchFocusTimer.Tick, AddressOf SalePartySearchFocusTimer_Tick
        salePartySearchFocusTimer.Interval = 1

        If IsSalePartyNameTextSearchEnabled() Then
            EnableSalePartyNameSearchNavigation()
        End If
    End Sub

    Private Sub PartySearchButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call RunPartySearchButtonFeature()
    End Sub

    ''' <summary>
    ''' The key press is suppressed so Ctrl+E does not also type an "e" into the party name box.
    ''' </summary>
    Private Sub PartySearchText2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not e.Control Then Exit Sub
        If e.KeyCode <> Keys.E Then Exit Sub
        e.SuppressKeyPress = True
        e.Handled = True
        Call RunPartySearchButtonFeature()
    End Sub

    ''' <summary>
    ''' Both paths end in MoveFocusFromPartyToText2ForSearch, which acts only after the date box's
    ''' normal navigation has put focus on TextParty. Enter uses the timer so focus is redirected
    ''' after the key's own handling has finished. Restarting the timer resets any tick that is
    ''' still pending.
    ''' </summary>
    Private Sub SaleDate_ValidatedForPartyNameSearch(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsSalePartyNameTextSearchEnabled() Then Exit Sub

        If salePartySearchFocusAfterDateEnter Then
            salePartySearchFocusAfterDateEnter = False
            salePartySearchFocusTimer.Stop()
            salePartySearchFocusTimer.Start()
        Else
            BeginInvoke(New MethodInvoker(AddressOf MoveFocusFromPartyToText2ForSearch))
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag that SaleDate_ValidatedForPartyNameSearch reads and clears, marking that
    ''' validation came from Enter and not from a click or Tab.
    ''' </summary>
    Private Sub SaleDate_KeyDownForPartyNameSearch(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter AndAlso IsSalePartyNameTextSearchEnabled() Then
            salePartySearchFocusAfterDateEnter = True
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped on its first tick, so it works as a one-shot delay.
    ''' </summary>
    Private Sub SalePartySearchFocusTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        salePartySearchFocusTimer.Stop()
        Call MoveFocusFromPartyToText2ForSearch()
    End Sub

    Private Sub MoveFocusFromPartyToText2ForSearch()
        If Not TextParty.Focused Then Exit Sub
        Text2.Focus()
        Text2.SelectAll()
    End Sub

    ''' <summary>
    ''' True only when a parameter row exists with SALEPARTYNAMETEXTSEARCH set to 1.
    ''' </summary>
    Private Function IsSalePartyNameTextSearchEnabled() As Boolean
        Dim searchPermission As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='SALEPARTYNAMETEXTSEARCH' AND fieldvalue1=1")
        Return searchPermission IsNot Nothing AndAlso searchPermission.Length > 0
    End Function

    ''' <summary>
    ''' BeginInvoke queues the focus change, so it runs after the clicked command's own handling has
    ''' moved focus.
    ''' </summary>
    Private Sub SaleAction_ClickFocusPartyNameSearch(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsSalePartyNameTextSearchEnabled() Then Exit Sub
        BeginInvoke(New MethodInvoker(AddressOf FocusText2AfterSaleAction))
    End Sub

    Private Sub FocusText2AfterSaleAction()
        ' The queued call can run after the form has started closing, so disposal is checked
        ' first.
        If IsDisposed OrElse Disposing Then Exit Sub
        If Not Text2.CanFocus Then Exit Sub
        Text2.Focus()
        Text2.SelectAll()
    End Sub

    Private Sub EnableSalePartyNameSearchNavigation()
        Text2.TabStop = True
        txtMobileNo.TabStop = True
        Text3.TabStop = True
        Combo25.TabStop = True
        Combo9.TabStop = True
    End Sub

    ''' <summary>
    ''' Enter (character 13) moves remarks to discount, discount to scheme, and scheme to the sales
    ''' executive list. Each step is queued so it runs after the KeyPress handling already on that
    ''' box.
    ''' </summary>
    Private Sub SaleRemarks_KeyPressForPartyNameSearch(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        If Not IsSalePartyNameTextSearchEnabled() Then Exit Sub
        BeginInvoke(New MethodInvoker(AddressOf FocusSaleDiscountForPartyNameSearch))
    End Sub

    Private Sub SaleDiscount_KeyPressForPartyNameSearch(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        If Not IsSalePartyNameTextSearchEnabled() Then Exit Sub
        BeginInvoke(New MethodInvoker(AddressOf FocusSaleSchemeForPartyNameSearch))
    End Sub

    Private Sub SaleScheme_KeyPressForPartyNameSearch(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        If Not IsSalePartyNameTextSearchEnabled() Then Exit Sub
        BeginInvoke(New MethodInvoker(AddressOf FocusSalesExecutiveForPartyNameSearch))
    End Sub

    Private Sub FocusSaleDiscountForPartyNameSearch()
        Text57.Focus()
        Text57.SelectAll()
    End Sub

    Private Sub FocusSaleSchemeForPartyNameSearch()
        Text42.Focus()
        Text42.SelectAll()
    End Sub

    ''' <summary>
    ''' The executive list is opened only if it can take focus, and its dropdown is shown at once.
    ''' </summary>
    Private Sub FocusSalesExecutiveForPartyNameSearch()
        If Not Combo18.Visible Then Exit Sub
        If Not Combo18.Enabled Then Exit Sub
        Combo18.Focus()
        Combo18.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Needs at least three trimmed characters. The query is built and loaded into
    ''' JK_PartyForm.Party, the grid layout is set from the returned headers, widths and alignments,
    ''' and the grid returns the code from partyReturnColumn. An empty code means nothing was
    ''' chosen. Otherwise the party is applied, and the leave logic of TextParty and the detail
    ''' display are run in that order. Any error jumps to L0, which warns the user and returns focus
    ''' to Text2.
    ''' </summary>
    Private Function RunPartySearchButtonFeature() As Boolean
        On Error GoTo L0
        Dim aa As String = Text2.Text.Trim()
        If aa.Length < 3 Then
            MessageBox.Show("Enter at least 3 characters of the party name to search.", "Party Search", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Text2.Focus()
            Return False
        End If

        If IsSalePartyNameTextSearchEnabled() Then
            EnableSalePartyNameSearchNavigation()
        End If

        Dim partyHeaders As String = ""
        Dim partyAlignments As String = ""
        Dim partyWidths As String = ""
        Dim partyReturnColumn As Integer = 1
        Dim partyQuery As String = BuildPartyNameSearchQuery(aa, partyHeaders, partyAlignments, partyWidths, partyReturnColumn)
        JK_PartyForm.Party = LoadFilteredPartySearchTable(partyQuery)
        KbModCommonForAll.KbSetColWidthAndColAlign("Party", partyHeaders, partyAlignments, partyWidths)
        Dim pcode As String = KbModCommonDataGrid.KbBindDataGrid(TextParty, JK_PartyForm, JK_PartyForm.Party, partyReturnColumn, 0, "PARTY SELECTION WINDOW", KbModCommonForAll.G_con1, GetPartySearchNextControl(), KbModCommonForAll.ColWidth, KbModCommonForAll.ColAlign, "", "MS Sans Serif;10;0;0;0;1", "", partyQuery, "^d,^e,{f9},{f3},{f12},{f10},^w,^f9,%c", "PARTY", False)
        ' PrevP_S records that this party selection came from the name-filter search.
        PrevP_S = "BUTTON_PARTY_SEARCH_FILTER"
        TextParty.AccessibleName = ""
        If pcode.Trim = "" Then Return False
        aschngparty(pcode)
        TextParty_Leave(Me, System.EventArgs.Empty)
        asShowPartyDetail()
        Return True
L0:
        MessageBox.Show("Party search could not be completed: " & Err.Description, "Party Search", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Text2.Focus()
        Return False
    End Function

    ''' <summary>
    ''' The default columns and joins are replaced by the PartyColumnSetting parameter when its
    ''' FieldValue3 splits on "|PMS|" into at least five parts whose header part is not "P.CODE".
    ''' The parts are columns, headers, widths, alignments and sort list, and part 6 optionally
    ''' gives the return column. For example, "cols|Name,City|200,100|L,L|Party.pname,
    ''' Party.city|x|2" sorts by Party.pname and returns column 2. With the default settings the
    ''' ByRef layout strings stay empty.
    ''' </summary>
    Private Function BuildPartyNameSearchQuery(ByVal partyNameSearch As String, ByRef partyHeaders As String, ByRef partyAlignments As String, ByRef partyWidths As String, ByRef partyReturnColumn As Integer) As String
        Dim partyNameSearchSql As String = partyNameSearch.Replace("'", "''")
        Dim searchSeries As String = PartySeriesSelection(Combo17.Text)
        Dim partyStateColumn As String = "StateMaster.STATENAME"
        Dim partyColumns As String = "Party.Pcode, Party.Pname, Party.city, Party.dlno, Party.Address1, Party.Address2, Party.Address3, District.Districtname, " & partyStateColumn & ", Party.Pincode, Party.bstno, Party.cstno, Party.prefby, Party.Phone1, Party.Phone2, Party.Phone3, Party.faxno, Party.email, groupaccount.groupname, Party.contactperson, Party.STATECODE, Party.billingon, Party.placeofdelivery, Party.gstintype, Party.less, Party.transport, Party.creditdays, Party.creditlimit, Party.status, Party.msrno, Party.accounttype, Party.dropening, Party.cropening, Party.partydistrict, Party.validupto1, Party.dlno2, Party.FoodLicenceNo, Party.dl2valid, Party.FoodLicenseExpDate, Party.validupto2, Party.bname, Party.state, Party.prodRateYesNo, Party.defaultcashcredit, Party.StaffPerson"
        Dim partyFromTable As String = " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode"
        Dim partySortColumn As String = "Party.pname"
        Dim partySearchColumn As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='PartyColumnSetting'")
        If partySearchColumn IsNot Nothing AndAlso partySearchColumn.Length > 0 Then
            Dim partySettings() As String = Split(partySearchColumn(0)("FieldValue3"), "|PMS|")
            If partySettings.Length >= 5 AndAlso partySettings(1).Trim().ToUpperInvariant() <> "P.CODE" Then
                partyColumns = partySettings(0)
                partyHeaders = partySettings(1)
                partyWidths = partySettings(2)
                partyAlignments = partySettings(3)
                partySortColumn = Split(partySettings(4), ",")(0).Trim()
                If partySortColumn = "" Then partySortColumn = "Party.pname"
                If partySettings.Length > 6 AndAlso Val(partySettings(6)) > 0 Then partyReturnColumn = CInt(Val(partySettings(6)))
                ' VB Replace compares case-sensitively by default here, so only the exact text
                ' "PARTY.[STATE]" becomes the state name from StateMaster.
                If pmsGSTActive Then partyColumns = Replace(partyColumns, "PARTY.[STATE]", partyStateColumn)
                ' The custom FROM clause adds SMPARTY, the party whose code equals Party.MSRNO, so
                ' configured columns can refer to it.
                partyFromTable = " FROM (((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN PARTY AS SMPARTY ON SMPARTY.PCODE=PARTY.MSRNO) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode"
            End If
        End If
        ' Only party accounts of type 1 with status 'Continue' whose names contain the typed text
        ' are listed.
        Dim partyQuery As String = "SELECT " & partyColumns & partyFromTable & " WHERE Party.accounttype = 1 AND Party.status = 'Continue' AND Party.pname LIKE '%" & partyNameSearchSql & "%'"
        ' The operator party list and the district series are inserted as they are into IN
        ' clauses. An empty value adds no restriction.
        If asOperatorWisePartyForSaleTOUTPack <> "" Then partyQuery = partyQuery & " AND Party.pcode IN (" & asOperatorWisePartyForSaleTOUTPack & ") "
        If searchSeries <> "" Then partyQuery = partyQuery & " AND District.Districtno IN (" & searchSeries & ") "
        Return partyQuery & " ORDER BY " & partySortColumn
    End Function

    ''' <summary>
    ''' The shared G_con1 connection is created from ADOStrcnn the first time it is needed.
    ''' </summary>
    Private Function LoadFilteredPartySearchTable(ByVal partyQuery As String) As DataTable
        If G_con1 Is Nothing Then
            G_con1 = New OleDbConnection(ADOStrcnn)
        End If
        Return KE_as_TableDataListInDataTable(partyQuery, G_con1)
    End Function

    ''' <summary>
    ''' The control that gets focus after a party is chosen. With the name search enabled this is
    ''' the mobile number box. Otherwise it is the first tab stop among Text2, Combo25 and Combo9,
    ''' with Text37 as the last fallback.
    ''' </summary>
    Private Function GetPartySearchNextControl() As Control
        If IsSalePartyNameTextSearchEnabled() Then Return txtMobileNo
        If useBillSeriesForRetail OrElse Text2.TabStop Then Return Text2
        If Combo25.TabStop Then Return Combo25
        If Combo9.TabStop Then Return Combo9
        Return Text37
    End Function

#End Region

    ''' <summary>
    ''' Loads quantity-discount details off the UI thread. The autoQtyF2 fields and the request
    ''' version are copied before the await, so later edits do not change the running request.
    ''' autoQtyF2RequestRunning allows one load at a time, and a tick that comes during a load is
    ''' dropped. After the await, a result is thrown away if the form is closing, the version has
    ''' changed, or the party or product codes held in AccessibleDescription have moved on.
    ''' </summary>
    Private Async Sub tmfQtyF2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmfQtyF2.Tick
        Dim partyCode As Long
        Dim productCode As Long
        Dim multiDiscountLevel As Integer
        Dim criteria As Integer
        Dim requestVersion As Integer
        Dim dd As Dictionary(Of String, Object)
        Dim qtyF2Error As Exception

        Me.tmfQtyF2.Stop()
        If isFormClosing OrElse autoQtyF2RequestRunning Then Exit Sub

        requestVersion = autoQtyF2RequestVersion
        partyCode = autoQtyF2PartyCode
        productCode = autoQtyF2ProductCode
        multiDiscountLevel = autoQtyF2MultiDiscountLevel
        criteria = autoQtyF2Criteria
        autoQtyF2RequestRunning = True

        Try
            dd = Await Task.Run(Function() objQtyF2.asLoadSaleQtyF2DataTable("SALE", partyCode, productCode, multiDiscountLevel, True, True, criteria))
            If isFormClosing OrElse requestVersion <> autoQtyF2RequestVersion Then Exit Sub
            If Val(TextParty.AccessibleDescription) <> partyCode OrElse Val(TextPrd.AccessibleDescription) <> productCode Then Exit Sub

            ' With no data the panel's description is cleared and the panel hidden. Otherwise the
            ' panel is hidden and setDetail receives the values.
            If dd Is Nothing OrElse dd.Count = 0 Then
                PmsSaleQuantityF2F3.AccessibleDescription = ""
                PmsSaleQuantityF2F3.Visible = False
            Else
                PmsSaleQuantityF2F3.Visible = False
                setDetail(dd)
            End If
        Catch ex As Exception
            qtyF2Error = ex
            ' An error hides the panel only if this request is still the latest.
            If requestVersion = autoQtyF2RequestVersion Then
                PmsSaleQuantityF2F3.Visible = False
            End If
        Finally
            autoQtyF2RequestRunning = False
            ' If a newer request arrived while this one ran, the timer is started again at 500 ms
            ' so the newest values are loaded.
            If Not isFormClosing AndAlso requestVersion <> autoQtyF2RequestVersion Then
                tmfQtyF2.Stop()
                tmfQtyF2.Interval = 500
                tmfQtyF2.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' WebClient that refuses every address that is not HTTPS or whose host differs, ignoring case,
    ''' from the one given. It throws before any request object is made. The same timeout covers the
    ''' response and the stream reads and writes. Automatic redirects are turned off, so a response
    ''' cannot send the request on to a host that was never checked.
    ''' </summary>
    Private NotInheritable Class MfpCommunityWebClient
        Inherits WebClient

        Private ReadOnly _timeoutMs As Integer
        Private ReadOnly _allowedHost As String

        Public Sub New(timeoutMs As Integer, allowedHost As String)
            _timeoutMs = timeoutMs
            _allowedHost = allowedHost
        End Sub

        Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
            If address.Scheme <> Uri.UriSchemeHttps OrElse Not String.Equals(address.Host, _allowedHost, StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("Unsafe PMS Community endpoint was blocked.")
            End If

            Dim request As WebRequest = MyBase.GetWebRequest(address)
            request.Timeout = _timeoutMs
            Dim httpRequest = TryCast(request, HttpWebRequest)
            If httpRequest IsNot Nothing Then
                httpRequest.ReadWriteTimeout = _timeoutMs
                httpRequest.AllowAutoRedirect = False
            End If
            Return request
        End Function
    End Class

End Class
