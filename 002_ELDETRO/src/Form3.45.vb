' Focus, key and lookup handlers for the sale-entry part of Form3. When the quantity box Text23
' gains focus it highlights itself, may fill a pack conversion, and may load the multi-unit panel.
' When it loses focus it re-prices the line in a fixed order: quantity checks, net rate,
' party-wise rate, general discount, item info, totals, then tax plan. Leaving the product box
' loads product details and fills the tax plan, discount, packing, rack and stock labels.
' Form-level flags tie the handlers together: asDPackStatus is set on focus and cleared on focus
' loss, and Prodmodi_List gates the rate boxes. The F2 quantity panel is loaded through
' dmRunF2Function, which hands its result to setDetail with Invoke.
Imports System.Data.OleDb
Imports pmsConversionNet4v2
Imports DateFormatDll

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    Private Sub Text23_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text23.GotFocus
        On Error Resume Next

        Dim GetCPack As String
        Dim LastCpack As String = ""
        Dim i As Short
        Dim dr() As System.Data.DataRow
        ' Called here with True, False, and in Text23_LostFocus with False, True, where a True
        ' result skips the whole recalculation, so the two calls must stay paired.
        pmsStopRepeatedExecutionDoubleType(Text23, True, False)
        Text23.SelectAll()
        Text23.BackColor = Color.Lime

        ' The F2/F3 quantity panel appears only when the saleautoshowqtyf2 setting is on and the
        ' panel's AccessibleDescription is "1". Both lost-focus handlers hide it again.
        If Mytable328.Fields("saleautoshowqtyf2").Value = True Then
            If PmsSaleQuantityF2F3.AccessibleDescription = "1" Then
                PmsSaleQuantityF2F3.Visible = True
            End If
        End If

        ' The conversion runs only when the quantity is empty or zero and asDPackStatus is 0.
        ' Setting the flag to 1 before the call stops a second run on refocus until
        ' Text23_LostFocus resets it to 0.
        If Val(Text23.Text) = 0 And asDPackStatus = 0 Then
            dr = GetParameter2DataTable("fieldname1='SALEDPACKCONVERTER'", False, 0, False)
            i = dr.Length
            If i > 0 Then
                If dr(0)("fieldvalue1") = 1 Then

                    LastCpack = ""
                    GetCPack = ""

                    asDPackStatus = 1
                    ' The returned pack text goes into Text51.Text, and whatever LastCpack holds
                    ' after the call is kept in Text51.Tag.
                    GetCPack = SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Text8, LastCpack, "SALE")
                    Text51.Text = GetCPack
                    Text51.Tag = LastCpack
                End If
            End If
        End If

        ' Val turns non-numeric entries into 0, so the timer starts only if at least one of the
        ' first three ShowCustomerInfo entries is a positive number.
        If Val(ShowCustomerInfo(0)) > 0 Or Val(ShowCustomerInfo(1)) > 0 Or Val(ShowCustomerInfo(2)) > 0 Then
            tmrLifting.Start()
        End If

        If sectorId = 5 Or useMultiUnit = 1 Then
            Dim objClsMul As New pmsClsMultiUnit_UC

            Dim cond1stPriorNo As String = ""
            ' Picks the first control that is a tab stop, checking Text19, then Text45, then
            ' Text32, and falling back to Text1. For example, if only Text45 and Text32 are tab
            ' stops, "Text45" is passed.
            If Text19.TabStop = True Then
                cond1stPriorNo = Text19.Name
            Else
                If Text45.TabStop = True Then
                    cond1stPriorNo = Text45.Name
                Else
                    If Text32.TabStop = True Then
                        cond1stPriorNo = Text32.Name
                    Else
                        cond1stPriorNo = Text1.Name
                    End If
                End If
            End If
            Call objClsMul.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitSale, False, lblPack.Text, cond1stPriorNo, Text8.Name, Text23.Name, "Q", _txtCommon_4)
            ' Resets the lime highlight set above once the multi-unit panel has been loaded.
            Text23.BackColor = Color.White
        End If

    End Sub
    ''' <summary>
    ''' The panels are hidden before the repeat guard, so they close even when the recalculation is
    ''' skipped.
    ''' </summary>
    Private Sub Text23_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text23.LostFocus
        On Error Resume Next
        Text23.BackColor = Color.White
        asFrameF2.Visible = False
        PmsSaleQuantityF2F3.Visible = False

        If pmsStopRepeatedExecutionDoubleType(Text23, False, True) Then
            Exit Sub
        End If


        Dim QtyAmount, MixExciseDisc, RetailDisc, UnitRate, boxRate As Double
        Dim sbKmb As New Text.StringBuilder
        Dim isGeneralDiscount As Boolean
        asDPackStatus = 0
        UnitRate = 0
        RetailDisc = 0
        boxRate = 0
        ' Worked with the values present when focus left, before the validation and net-rate steps
        ' change them. For example, rate Text8 "12.5" and quantity "4" give 50.
        QtyAmount = Val(Text8.Text) * Val(Text23.Text)
        sbKmb.Append("1: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)
        asValidateQuantityPerfixA()

        sbKmb.Append("2: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)
        asGetNetRateAccordingToQuantiyInput_140713()
        sbKmb.Append("3: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)


        ' Party-wise rates apply only while Text28 is zero. UnitRate and boxRate are reset to 0
        ' beforehand, so a zero after the call leaves Text225 and Text224 untouched.
        If Val(Text28.Text) = 0 Then
            If QtyAmount <> 0 Or Val(Text23.Text) <> 0 Then
                RetailDisc = Sk_PartyWiseProdRate(Val(TextParty.AccessibleDescription), Val(TextPrd.AccessibleDescription), Val(Text23.Text), UnitRate, boxRate, QtyAmount)
            End If
            ' Only a positive party rate replaces the rate in Text8.
            If RetailDisc > 0 Then
                Text8.Text = DecimalUpto24Num(RetailDisc)
            End If
            ' The unit and box rate boxes are overwritten only when Prodmodi_List is 0.
            If Text225.Visible = True And Prodmodi_List = 0 Then
                If UnitRate <> 0 Then Text225.Text = UnitRate
            End If
            If Text224.Visible = True And Prodmodi_List = 0 Then
                If boxRate <> 0 Then
                    Text224.Text = boxRate
                End If
            End If
        End If

        sbKmb.Append("4: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)

        ' The general discount is tried first on the Text9 value in mode 1. It is tried on the
        ' quantity in mode 2 only when the first attempt finds none.
        isGeneralDiscount = asGeneralQtyAmountDiscount_180713(Me, Val(Text9.Text), 1)
        If isGeneralDiscount = False Then
            isGeneralDiscount = asGeneralQtyAmountDiscount_180713(Me, Val(Text23.Text), 2)
        End If

        If isGeneralDiscount Then
            lblGeneralDiscount.Text = "YES"
        Else

            lblGeneralDiscount.Text = "NO"
            ' When no general discount applies and Text32 was filled by one earlier (Tag 1),
            ' discount fields 4 to 7 and Text32 are cleared. The Tag is also emptied so this
            ' happens once.
            If Val(Text32.Text) > 0 Then
                If Not (Text32.Tag Is Nothing) Then
                    If Text32.Tag = 1 Then

                        For i As Integer = 4 To 7
                            txtDiscCommon(i).Text = 0
                        Next
                        Text32.Text = 0
                        Text32.Tag = ""
                    End If
                End If
            End If
        End If

        sbKmb.Append("5: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)

        ' Item information is loaded before totals are recalculated, and the tax plan is chosen
        ' last from the resulting rate.
        asLoadItemInformtion(Me)

        sbKmb.Append("6: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)

        DistributionCalTotal(Me)


        sbKmb.Append("7: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)

        ' A zero quantity ends Prodmodi_List mode, so the next party rate can refill the unit and
        ' box rate boxes.
        If Prodmodi_List = 1 Then
            If Val(Text23.Text) = 0 Then
                Prodmodi_List = 0
            End If
        End If

        dmGetTaxPlanAccordingToRate(Me)

        sbKmb.Append("8: " + Format(Now, "dd/MM/yy hh:mm:ss fff") + ControlChars.NewLine)

    End Sub

    ''' <summary>
    ''' Only closes the F2 panel and the quantity panel; no recalculation happens when the rate box
    ''' loses focus.
    ''' </summary>
    Private Sub Text8_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text8.LostFocus
        On Error Resume Next
        asFrameF2.Visible = False
        PmsSaleQuantityF2F3.Visible = False
    End Sub
    ''' <summary>
    ''' Registers this form with biometricClass before starting the fingerprint comparison. Any
    ''' exception is shown in a message box instead of propagating.
    ''' </summary>
    Private Sub btn_biometric_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_biometric.Click
        Try
            Dim t As Integer = 0
            Dim ErrorCode As String = ""
            biometricClass.SelectionForm = Me
            biometricClass.StartCampareFingerPrint()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
        End Try

    End Sub
    ''' <summary>
    ''' Public so it can be called from elsewhere as well as from TextPrd's Leave handler. It
    ''' returns early when the product box is blank or no Product row matches pno1 =
    ''' Val(TextPrd.AccessibleDescription).
    ''' </summary>
    Public Sub PartyDetails_TextPrdLostFocus()
        On Error Resume Next

        Dim Str1 As String
        Dim Str3 As String

        Dim noofCase As String
        Dim str As String

        Dim rackStr As String


        If TextPrd.Text.Trim = "" Then
            Exit Sub
        End If
        If Prodmodi_List = 1 Then
            If Val(Text23.Text) = 0 Then
                Prodmodi_List = 0
            End If
        End If
        q = 0


        Dim dtLoc1 As New DataTable
        Dim dr As System.Data.DataRow()

        dtLoc1 = pmsReturnDataFromDatatable(Product, "pno1=" & Val(TextPrd.AccessibleDescription).ToString, "")
        If (dtLoc1 IsNot Nothing) Then
            If dtLoc1.Rows.Count = 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' The filter already requires FIELDVALUE1=1, so flagDiscAfterDisc becomes 1 when such a
        ' row exists and 0 otherwise.
        dr = GetParameter2DataTable("fieldname1='SHOWINCAFTERDISCOUNT' AND FIELDVALUE1=1", False, 0, False)
        Dim flg As Short
        flg = dr.Length
        Dim flagDiscAfterDisc As Short = 0
        If flg > 0 Then flagDiscAfterDisc = dr(0).Item("fieldvalue1")

        If flagDiscAfterDisc = 1 Then
            DiscountMasterDistribution_DoInclusiveAfterDiscount(Me)
        End If

        ' SALERATECHARGE is optional in the product table, and a missing column counts as 0.
        If dtLoc1.Columns.Contains("SALERATECHARGE") Then
            mSaleRateCharge = Val(dtLoc1.Rows(0).Item("SALERATECHARGE").ToString)
        Else
            mSaleRateCharge = 0
        End If

        ' When stoponmaster is on and Text57 holds a non-zero discount, that value is used
        ' directly. Otherwise the discount master applies, but only when flagDiscAfterDisc is 0,
        ' because the value 1 was already handled above.
        If Mytable328.Fields("stoponmaster").Value = True And Val(Text57.Text) <> 0 Then
            txtDiscCommon(4).Text = ""
            txtDiscCommon(5).Text = ""
            txtDiscCommon(6).Text = ""
            txtDiscCommon(7).Text = ""
            If Text32.Visible = True Then
                ' "#####0.00##" keeps two to four decimals, so 7.5 shows as "7.50" and 3.125 as
                ' "3.125".
                Text32.Text = Format(Val(Text57.Text), "#####0.00##")
                If Mytable328.Fields("multidiscount").Value <> 0 Then
                    ' The FocusOnDisc2 parameter decides whether the multi-discount copy lands in
                    ' txtDiscCommon(5) or txtDiscCommon(4).
                    If GetParameter2DataTable("fieldname1='FocusOnDisc2' AND FIELDVALUE1>0", False, 0, False).Length > 0 Then
                        txtDiscCommon(5).Text = Format(Val(Text57.Text), "#####0.00##")
                    Else
                        txtDiscCommon(4).Text = Format(Val(Text57.Text), "#####0.00##")
                    End If
                End If
            ElseIf txtDoInclusiveDiscount.Visible Then
                txtDoInclusiveDiscount.Text = Format(Val(Text57.Text), "#####0.00##")
            End If
        ElseIf flagDiscAfterDisc = 0 Then
            DiscountMasterDistribution(Me, "")
        End If

        ' Starts from the retail tax plan. It is replaced by the party-specific plan only when
        ' usepartydetail is on and that plan is non-empty.
        Str1 = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
        Combo10.Text = Str1

        If Mytable328.Fields("usepartydetail").Value > 0 Then

            Str3 = K_Return_BillSeries(TextParty.AccessibleDescription)
            Str1 = (K_Return_TaxPlan(TextParty.AccessibleDescription, Val(TextPrd.AccessibleDescription)))
            If Len(Str1) > 0 Then
                Combo10.Text = Str1
            End If
        End If

        str = ""
        ' NonPharma setups show only the company. Others show "name + company + group" and relabel
        ' Label87.
        If Mytable328.Fields("NonPharma").Value > 0 Then

            str = dtLoc1.Rows(0)("companyname").ToString
        Else
            Label87.Text = "P. Name"
            str = dtLoc1.Rows(0)("pname")
            str = str & " + " & dtLoc1.Rows(0)("companyname").ToString.Trim
            str = str & " + " & dtLoc1.Rows(0)("groupname").ToString
        End If
        Label86.Text = str
        ' lblTotCases(0) shows noofcase only when it is non-zero and is left blank otherwise.
        If Val(dtLoc1.Rows(0)("noofcase").ToString) <> 0 Then
            noofCase = Val(dtLoc1.Rows(0)("noofcase").ToString)
        End If
        lblTotCases(0).Text = ""
        If noofCase IsNot Nothing Then lblTotCases(0).Text = noofCase.ToString

        ' The box label grows with each non-zero level. noofcase 10 and packing 12 give
        ' "Box(Unit):10-12", and adding dpack 2 gives "10-12-2".
        If Val(dtLoc1.Rows(0)("packing").ToString) <> 0 Then
            noofCase = dtLoc1.Rows(0)("noofcase").ToString & "-" & dtLoc1.Rows(0)("packing").ToString
        End If
        If Val(dtLoc1.Rows(0)("dpack").ToString) <> 0 Then
            noofCase = dtLoc1.Rows(0)("noofcase").ToString & "-" & dtLoc1.Rows(0)("packing").ToString & "-" & dtLoc1.Rows(0)("dpack").ToString
        End If
        Label69.Text = "Box(Unit):" & noofCase

        rackStr = IIf(IsDBNull(dtLoc1.Rows(0)("rack")) = True, "", dtLoc1.Rows(0)("rack"))


        If Val(rackStr).ToString.Trim.Length > 0 Then
            Label49.Text = "Rack: " & dtLoc1.Rows(0)("rack").ToString
        Else
            Label49.Text = " "
        End If

        Str1 = "1 Start: " & Format(Now, "hh:mm:ss")

        Dim QtySp As Double
        QtySp = 0


        ' Stock is the sum of the quantity column in dtProdBatch. A fractional total such as 12.5
        ' shows as "12.5", while a whole one such as 40 shows as "40".
        QtySp = CDbl(dtProdBatch.Compute("sum(quantity)", ""))
        If CInt(QtySp) <> QtySp Then
            Text7.Text = Format(QtySp, "########0.0##")
        Else
            Text7.Text = QtySp.ToString
        End If
        lblUnitNo.Text = dtLoc1.Rows(0)("unit").ToString

        lblPack.Text = dtLoc1.Rows(0)("packing").ToString

        ' Repeats the party tax-plan lookup, this time passing the product id as text, so a
        ' non-empty party plan again wins over the retail plan.
        If Mytable328.Fields("usepartydetail").Value > 0 Then

            Str1 = K_Return_TaxPlan(TextParty.AccessibleDescription, TextPrd.AccessibleDescription)
            If Len(Str1) > 0 Then
                Combo10.Text = Str1
            End If
        End If
        ' Records the first discount as it stands after all the discount steps above.
        asFirstDisForSale = Val(Text32.Text)

        Call ProductHsnSAC(dtLoc1.Rows(0)("prodpack").ToString)

        dtLoc1 = Nothing
    End Sub


    ''' <summary>
    ''' Returns False with 0 for Nothing, DBNull or blank text. Otherwise it defers to
    ''' Long.TryParse, so " 123 " gives 123 and True, while "12a" gives False.
    ''' </summary>
    Private Function dmTryGetLongValue(ByVal rawValue As Object, ByRef parsedValue As Long) As Boolean
        If rawValue Is Nothing OrElse rawValue Is DBNull.Value Then
            parsedValue = 0
            Return False
        End If
        Dim textValue As String = Convert.ToString(rawValue).Trim()
        If textValue.Length = 0 Then
            parsedValue = 0
            Return False
        End If
        Return Long.TryParse(textValue, parsedValue)
    End Function

    ''' <summary>
    ''' Any Nothing, DBNull or unparsable value becomes 0, so callers never have to handle a
    ''' failure.
    ''' </summary>
    Private Function dmGetIntegerValue(ByVal rawValue As Object) As Integer
        If rawValue Is Nothing OrElse rawValue Is DBNull.Value Then Return 0
        Dim parsedValue As Integer
        If Integer.TryParse(Convert.ToString(rawValue).Trim(), parsedValue) Then
            Return parsedValue
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Needs numeric party and product ids and exits quietly otherwise. The loaded dictionary is
    ''' passed to setDetail through Invoke so the panel is updated on the form's own thread, and a
    ''' Nothing or empty result shows nothing.
    ''' </summary>
    Private Sub dmRunF2Function()
        On Error Resume Next
        Dim retVal As Dictionary(Of String, Object)
        Dim partyValue As Long
        Dim prodValue As Long
        Dim multiDays As Integer
        Dim multiDiscountValue As Integer

        multiDiscountValue = dmGetIntegerValue(Mytable328.Fields("multidiscount").Value)
        multiDays = dmGetIntegerValue(PmsSaleQuantityF2F3.lblInv.Tag)

        If Not dmTryGetLongValue(TextParty.AccessibleDescription, partyValue) Then
            Exit Sub
        End If

        If Not dmTryGetLongValue(TextPrd.AccessibleDescription, prodValue) Then
            Exit Sub
        End If
        retVal = objQtyF2.asLoadSaleQtyF2DataTable("SALE", partyValue, prodValue, multiDiscountValue, True, True, multiDays)


        If Not retVal Is Nothing Then
            If retVal.Count = 0 Then Exit Sub
            Dim dele As New setDetailCallBack(AddressOf setDetail)
            Invoke(dele, retVal)

        End If

    End Sub

    ''' <summary>
    ''' Places the quantity panel at an offset from Frame5. The left offset is 300 in windowed mode
    ''' and HotInfoAutoDelayMs in full screen.
    ''' </summary>
    Private Sub setDetail(ByVal retVal As Dictionary(Of String, Object))
        On Error Resume Next
        Dim frameTop As Integer
        Dim frameLeft As Integer
        If PMSFullScreen = False Then
            frameTop = Frame5.Top + 110
            frameLeft = Frame5.Left + 300
        Else
            frameTop = Frame5.Top + 117
            frameLeft = Frame5.Left + HotInfoAutoDelayMs
        End If

        objQtyF2.asLoadSaleQtyF2(retVal, PmsSaleQuantityF2F3, frameTop, frameLeft)

    End Sub

    ''' <summary>
    ''' Bound to TextPrd.Leave. The error handler resumes after any failure inside
    ''' PartyDetails_TextPrdLostFocus, so leaving the box never raises an error.
    ''' </summary>
    Private Sub TextPrd_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Leave
        On Error GoTo L0

        Call PartyDetails_TextPrdLostFocus()
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Each of these KeyPress handlers replaces the typed character with the code returned by
    ''' KeyValidateSpecialChar.
    ''' </summary>
    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_0_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_0.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_1.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_2.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_3.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_4.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub _txtDiscCommon_5_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_5.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_6_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_6.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtDiscCommon_7_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtDiscCommon_7.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    ''' <summary>
    ''' Marks every key as handled so nothing can be typed into the stock box. KeyF still receives
    ''' the key.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        eventArgs.Handled = True

        KeyF(eventArgs)
    End Sub
    Private Sub _txtCommon_0_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtCommon_0.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub _txtCommon_1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtCommon_1.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub _txtCommon_3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtCommon_3.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

End Class
