' Handles input on the sale-rate box Text8 of a partial Form3 and a few neighbouring boxes: it
' keeps TextPrd.AccessibleDescription in step with Text70, recomputes inclusive rates and the tax
' plan when the rate changes, and maps key combinations to rate lookups, unit conversions and
' discount derivation. Party and product codes are read throughout from the AccessibleDescription
' of TextParty and TextPrd. txtCommon(2).Text and .Tag, together with Text8.Tag, carry an original
' rate and its state between the Ctrl+E conversion in Text8_KeyDown and the resets in
' Text8_TextChanged. Entering Text8 can start a 500 ms debounce timer whose Tick shows party and
' product details, then tabs onward only if nothing changed in the meantime. Parameter rows are
' read through an ADODB connection and stock rows through the DAO database Db.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Management
Imports ADODB
Imports pms.Module1

#End Region

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Controls"
    ''' <summary>
    ''' Grid passed with asFrameF2 to asLoadSaleQtyF2 when F2 is pressed in Text8.
    ''' </summary>
    Public WithEvents asGridQtyF2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    ''' <summary>
    ''' Panel whose Visible state steers F2 and F3 in Text8: F2 loads it only while it is hidden,
    ''' and F3 calls SaleF3Qty and hides it while it is shown.
    ''' </summary>
    Public WithEvents asFrameF2 As System.Windows.Forms.Panel
#End Region

#Region "Form Events"

    Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
        On Error Resume Next
        ' TextPrd.AccessibleDescription is read as the product code throughout this form, so
        ' copying Text70 here keeps that code current.
        TextPrd.AccessibleDescription = Text70.Text
    End Sub

    Private Sub Text79_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text79.Enter
        On Error Resume Next
        ' Selecting all lets the first typed character replace the whole value.
        Text79.SelectAll()
    End Sub

    Private Sub Text79_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text79.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub Text79_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text79.KeyUp
        On Error Resume Next
        ' PageUp returns focus to the product box; PageDown moves on to Command2.
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command2.Focus()
        End If
    End Sub

    Private Sub Text8_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.TextChanged
        On Error Resume Next

        If asDoNotClearScheme = False Then
            If Val(Text41.Text) > 0 Then
                Text42.Text = ""
                Text41.Text = ""
            End If
        End If
        ' A txtCommon(2).Tag of 2 drops the confirmed rate held in Text8.Tag, so the next Ctrl+E
        ' conversion starts from the typed text.
        If Val(txtCommon(2).Tag) = 2 Then
            Text8.Tag = ""
        End If
        ' Emptying the rate also clears the stored original rate and its flag, so the next Ctrl+E
        ' conversion is treated as a first one with no prompt.
        If Text8.Text.Trim = "" Then
            txtCommon(2).Text = ""
            Text8.Tag = ""
            txtCommon(2).Tag = ""
        End If

        asDoNotClearScheme = True
        ' The inclusive-rate recomputation runs only when tax plans are not batch-wise and no sale
        ' plan is in use, meaning txtSalePlan is hidden or blank.
        If pms.BatchWiseTaxPlan = False Then
            If Me.txtSalePlan.Visible = False Or Me.txtSalePlan.Text = "" Then
                SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
            End If
        End If

        ' The tax plan is re-derived from the rate on every change, whichever branch above ran.
        Call dmGetTaxPlanAccordingToRate(Me)

    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Dim TempCon As DataRow()
        Dim TempCounter As Short
        pmsStopRepeatedExecutionDoubleType(Text8, True, False)
        pms.InsertKeyPressedOnProductBrowser = 0
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime

        TempCon = GetParameter2DataTable("fieldname1='AUTOSHOWPRDDETAILSONRATE' AND FIELDVALUE1>0", False, 0, False)
        TempCounter = TempCon.Length
        If TempCounter > 0 Then
            If TempCon(0).Item("FIELDVALUE1") = 1 Then
                TempCtrl = Text8
                If TextParty.Text.Trim = "" Then
                    MsgBox("First Select The Party")
                    TextParty.Focus()
                    Exit Sub
                End If
                ' rr holds the party code as text; passing it to the Integer parameter converts it
                ' back to a number.
                rr = Val(TextParty.AccessibleDescription).ToString()
                If TextPrd.Text.Trim = "" Then
                    MsgBox("First Select The Product")
                    TextPrd.Focus()
                    Exit Sub
                End If
                ' The details are scheduled rather than shown at once, so quick focus changes
                ' through Text8 do not each open them.
                dmScheduleAutomaticRateProductDetail(rr, Val(TextPrd.AccessibleDescription))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Debounces the detail display: each call bumps the request version, stores the codes and
    ''' restarts one shared timer, so only the last call within 500 ms reaches the Tick. A party or
    ''' product code of zero or less, as when none is chosen, does nothing. The timer is created
    ''' once and the handler attached once, so repeated calls never stack handlers.
    ''' </summary>
    Private Sub dmScheduleAutomaticRateProductDetail(ByVal partyCode As Integer, ByVal productCode As Integer)
        If partyCode <= 0 OrElse productCode <= 0 Then Exit Sub

        autoRateDetailRequestVersion += 1
        autoRateDetailPartyCode = partyCode
        autoRateDetailProductCode = productCode
        If autoRateDetailTimer Is Nothing Then
            autoRateDetailTimer = New Timer()
            AddHandler autoRateDetailTimer.Tick, AddressOf dmAutomaticRateProductDetailTick
        End If

        ' Stopping before starting restarts the countdown, so each new request waits the full 500
        ' ms.
        autoRateDetailTimer.Stop()
        autoRateDetailTimer.Interval = 500
        autoRateDetailTimer.Start()
    End Sub

    Private Sub dmAutomaticRateProductDetailTick(ByVal sender As Object, ByVal e As EventArgs)
        ' Stopping first makes each scheduled request fire once.
        autoRateDetailTimer.Stop()
        If isFormClosing OrElse Not Text8.Focused Then Exit Sub

        ' The version and codes are captured before the details call because the user may leave
        ' and re-enter Text8 during it, which raises the version.
        Dim requestVersion As Integer = autoRateDetailRequestVersion
        Dim partyCode As Integer = autoRateDetailPartyCode
        Dim productCode As Integer = autoRateDetailProductCode
        If Val(TextParty.AccessibleDescription) <> partyCode OrElse Val(TextPrd.AccessibleDescription) <> productCode Then Exit Sub

        Call pmsLatestInformationOfPartyAndProduct(Me, partyCode, productCode)

        ' Tabs on only if the same request is still current; for example, version 3 captured here
        ' and a re-entry during the call raising it to 4 means no Tab is sent.
        If Not isFormClosing AndAlso requestVersion = autoRateDetailRequestVersion AndAlso Text8.Focused AndAlso
           Val(TextParty.AccessibleDescription) = partyCode AndAlso Val(TextPrd.AccessibleDescription) = productCode Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Each key is tested in its own If block, so one press can run several branches; for example
    ''' Shift+F3 fetches a return rate and also runs the F3 branch, which has no Shift check. And
    ''' binds tighter than Or, so F11, F12 and Space act without Control.
    ''' </summary>
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next

        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If

        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' PageDown validates the rate, then clicks Command1 as if the user had pressed it.
            Text8_Validating(True, New System.ComponentModel.CancelEventArgs())
            Command1_Click(Command1, New System.EventArgs())
        End If
        Dim RetRate As Double = 0
        ' Shift+F2, F3 or F5 fetch a return rate in mode 1, 2 or 3; only a positive result
        ' replaces Text8, formatted to two decimals, so 12.5 shows as 12.50.
        If e.Shift = True And e.KeyCode = System.Windows.Forms.Keys.F2 Then
            RetRate = RateReturnSale(TextPrd.AccessibleDescription, Text13.Text, 1)
        End If

        If e.Shift = True And e.KeyCode = System.Windows.Forms.Keys.F3 Then
            RetRate = RateReturnSale(TextPrd.AccessibleDescription, Text13.Text, 2)
        End If
        If e.Shift = True And e.KeyCode = System.Windows.Forms.Keys.F5 Then
            RetRate = RateReturnSale(TextPrd.AccessibleDescription, Text13.Text, 3)
        End If
        If RetRate > 0 Then
            Text8.Text = Format(RetRate, "########0.00")
        End If

        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.D Or e.KeyCode = System.Windows.Forms.Keys.F11 Then
            TempCtrl = Text8
            Dim T As String
            T = TextParty.Text
            If T = "" Then
                MsgBox("First Select The Party")
                TextParty.Focus()
                Exit Sub
            End If
            Dim L As Integer
            Dim CharPosi As Integer
            ' The party code is the text after the last space; with no space, LastIndexOf gives -1
            ' and the whole text is used, so "ABC TRADERS 105" gives 105.
            CharPosi = T.LastIndexOf(" ") + 1
            Dim TT As String
            TT = T.Substring(CharPosi)
            T = TextPrd.Text
            If T = "" Then
                MsgBox("First Select The Product")
                TextPrd.Focus()
                Exit Sub
            End If
            L = Val(TextPrd.AccessibleDescription)
            pmsLatestInformationOfPartyAndProduct(Me, Val(TT), Val(L))

        End If

        Dim DetailSearch As New ADODB.Recordset
        ' Converts a tax-inclusive rate into a rate without tax. With txtCommon(2).Tag at 1, an
        ' original rate already exists, and a different typed rate is stored only if the user
        ' answers Yes; otherwise the typed rate becomes the original at once.
        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.E Or e.KeyCode = System.Windows.Forms.Keys.F12 Or e.KeyCode = System.Windows.Forms.Keys.Space Then
            If Text8.ReadOnly = False Then
                If Val(txtCommon(2).Tag) = 1 Then
                    If Val(Text8.Text) <> Val(txtCommon(2).Text) Then
                        Dim mg As String
                        mg = "Original Sale Rate is : " & txtCommon(2).Text & "." & vbCr & "Do you want to use New/Current/Changed/Entered Rate: " & Text8.Text & "  ?"
                        Dim FF As MsgBoxResult
                        FF = MsgBox(mg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Change Invoice Rate")
                        If FF = MsgBoxResult.Yes Then
                            txtCommon(2).Text = Text8.Text
                            Text8.Tag = Text8.Text
                        End If
                    End If
                Else
                    txtCommon(2).Text = Text8.Text
                    Text8.Tag = Text8.Text
                End If
                PmsSaleQuantityF2F3.Visible = False
                Dim T As String
                T = Combo10.Text
                If T = "" Then
                    MsgBox("First Select The Tax Plan")
                    Exit Sub
                End If
                Dim TP As String
                TP = TextPrd.Text
                If TP = "" Then
                    MsgBox("First Select The Product")
                    Exit Sub
                End If
                Dim R As Double
                Dim CD As Double
                ' Text8.Tag holds the last confirmed rate, so a second press after declining the
                ' prompt converts the original again instead of the already converted value.
                If Val(Text8.Tag) > 0 Then
                    R = Val(Text8.Tag)
                Else
                    R = Val(Text8.Text)
                End If
                txtCommon(2).Tag = 1
                CD = Val(Text43.Text)
                If R <= 0 Then Exit Sub

                Dim TT As Double = R

                Dim exQ As String
                ' A SHOWINCAFTERDISCOUNT row with value 1 selects the formula that also takes
                ' txtDoInclusiveDiscount; otherwise the rate, the tax plan text and the Text43
                ' value go to the older formula.
                exQ = "select fieldvalue1 from parameter2 where ucase(fieldname1)='SHOWINCAFTERDISCOUNT' AND FIELDVALUE1=1"
                ' Cursor type 3 is a static cursor, which gives RecordCount a real row count.
                DetailSearch.Open(exQ, pms.G_Con, 3, -1)
                Dim mrecindis As Short
                mrecindis = 0
                mrecindis = DetailSearch.RecordCount
                Dim mshowinc As Short
                mshowinc = 0
                If mrecindis > 0 Then
                    mshowinc = DetailSearch.Fields("fieldvalue1").Value
                End If
                DetailSearch.Close()

                If mshowinc = 0 Then
                    'OLD
                    TT = Sk_RateWithoutTax_250310(TT, T, CD)
                Else
                    'NEW "Sk_RateWithoutTax_250310_InclusiveAfterDiscount"
                    TT = Sk_RateWithoutTax_250310_InclusiveAfterDiscount(TT, T, CD, Val(txtDoInclusiveDiscount.Text))
                End If

                Text8.Text = DecimalUpto24Num(TT)
            End If
        End If
        Dim l1 As Integer
        ' Ctrl+F divides the rate by the product's noofcase from Mytable8; for example 240.00 with
        ' noofcase 12 becomes 20. Nothing changes when the product is not found or noofcase is
        ' zero.
        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.F Then
            Dim T As String
            T = TextPrd.Text
            If T = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            Dim L As Integer
            L = Val(TextPrd.AccessibleDescription)
            Dim Q As Double
            Q = Format(Val(Text8.Text), "########0.00")
            Mytable8.Seek("=", L)
            If Mytable8.NoMatch = False Then
                Dim MyQt As Double
                MyQt = Mytable8.Fields("noofcase").Value
                If MyQt > 0 Then
                    Dim TT As Double
                    TT = Format(Q / MyQt, "########0.00##")
                    Text8.Text = DecimalUpto24Num(TT)
                End If
            End If
        End If

        ' G, with no modifier check, turns a typed rate below the batch stock rate into a discount
        ' percentage against that stock rate.
        If e.KeyCode = System.Windows.Forms.Keys.G Then
            Dim T As String
            Dim L As Integer
            T = TextPrd.Text
            If T = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            L = Len(T)
            For l1 = L To 1 Step -1
                If Mid(T, l1, 1) = " " Then Exit For
            Next l1

            Dim l2 As Integer
            Dim BatchCommandQuery3 As String
            l2 = Val(TextPrd.AccessibleDescription)
            Dim StrBatchNo3 As String
            StrBatchNo3 = Text13.Text.Trim
            Dim RegBatchStockRate As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim IsBatchRecordCount2 As Integer
            Dim StrStockRateField As String
            Dim StrStockRateInput As String

            ' The stock column comes from Combo25, defaulting to SaleRate, and is matched against
            ' the stock table's own fields, so only an existing column name enters the query.
            If Len(LTrim(RTrim(Combo25.Text))) = 0 Then
                StrStockRateInput = "SaleRate"
            Else
                StrStockRateInput = Combo25.Text.Trim
            End If
            StrStockRateField = ""
            StrStockRateField = dmStockTableFieldName(StrStockRateInput)

            IsBatchRecordCount2 = 0
            If StrStockRateField <> "" Then
                ' Single quotes in the batch number are doubled for the SQL literal.
                BatchCommandQuery3 = "select stock.[" & StrStockRateField & "] as StockRate from stock where pno1 = " & LTrim(RTrim(Str(l2))) & " And Batchno ='" & Replace(StrBatchNo3, "'", "''") & "'"

                RegBatchStockRate = Db.OpenRecordset(BatchCommandQuery3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                IsBatchRecordCount2 = RegBatchStockRate.RecordCount
            End If
            If IsBatchRecordCount2 > 0 Then
                RegBatchStockRate.MoveFirst()
                Dim IsBatcGetStockRate As Double
                IsBatcGetStockRate = Val(RegBatchStockRate.Fields("StockRate").Value)
                Dim TemQ As Double
                TemQ = Val(Format(Val(Text8.Text), "########0.00"))
                ' Example: a stock rate of 100 and a typed 90 give a difference of 10 and 10
                ' percent; that percentage goes to the first multi-discount box with the other
                ' three zeroed, or to Text32, Text8 becomes 100 and Text28 keeps 90. A typed rate
                ' at or above the stock rate only clears Text28.
                If Not Val(TemQ) = Val(IsBatcGetStockRate) And Val(TemQ) < Val(IsBatcGetStockRate) Then
                    Dim Gval As Double
                    Gval = IsBatcGetStockRate - TemQ
                    If Gval > 0 Then
                        Dim DisFrag As Double
                        DisFrag = Format((Gval / IsBatcGetStockRate) * 100, "########0.00##")
                        If Mytable328.Fields("multidiscount").Value <> 0 Then
                            'Multi Discount
                            txtDiscCommon(4).Text = DisFrag
                            txtDiscCommon(5).Text = "0"
                            txtDiscCommon(6).Text = "0"
                            txtDiscCommon(7).Text = "0"
                        Else
                            Text32.Text = DisFrag
                        End If
                        Text8.Text = DecimalUpto24Num(IsBatcGetStockRate)
                        Text28.Text = DecimalUpto24Num(TemQ)
                    End If
                Else
                    Text28.Text = ""
                End If
            End If
        End If

        ' Plain F2 loads the quantity grid only while its frame is hidden, and hides
        ' PmsSaleQuantityF2F3 first so only one panel shows.
        If e.KeyCode = System.Windows.Forms.Keys.F2 And asFrameF2.Visible = False And e.Shift = False Then
            PmsSaleQuantityF2F3.Visible = False
            asLoadSaleQtyF2(Me, asFrameF2, asGridQtyF2, "saleautoshowqtyf2", Text8, e)
        End If

        If e.KeyCode = System.Windows.Forms.Keys.F3 Then
            If asFrameF2.Visible = True Then
                SaleF3Qty(Me, Val(TextPrd.AccessibleDescription), Text13.Text)
                asFrameF2.Visible = False
            Else
                ' When PmsSaleQuantityF2F3 is visible with AccessibleDescription "1", F3 copies
                ' its rate, tax plan, scheme (unless NO SCHEME) and four discounts into this form,
                ' then hides it.
                If PmsSaleQuantityF2F3.Visible = True Then
                    If PmsSaleQuantityF2F3.AccessibleDescription = "1" Then
                        Text8.Text = PmsSaleQuantityF2F3.lblRate.Text
                        Combo10.Text = PmsSaleQuantityF2F3.lblTaxPlan.Text
                        If (PmsSaleQuantityF2F3.lblScheme.Text.ToUpper <> "NO SCHEME") Then
                            Text42.Text = PmsSaleQuantityF2F3.lblScheme.Text
                        End If
                        txtDiscCommon(4).Text = Val(PmsSaleQuantityF2F3.lblDis1.Text)
                        txtDiscCommon(5).Text = Val(PmsSaleQuantityF2F3.lblDis2.Text)
                        txtDiscCommon(6).Text = Val(PmsSaleQuantityF2F3.lblDis3.Text)
                        txtDiscCommon(7).Text = Val(PmsSaleQuantityF2F3.lblDis4.Text)
                        PmsSaleQuantityF2F3.Visible = False
                    End If
                End If
            End If
        End If

        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(e)
        End If

        ' Ctrl+W passes 0 and Ctrl+Shift+T passes the current rate; Shift is not checked here, so
        ' Ctrl+Shift+W also matches.
        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.W Then
            asSaleAutoUpdateWithCreateBatchMenthod(0)
        End If


        If e.Control = True And e.Shift = True And e.KeyCode = System.Windows.Forms.Keys.T Then
            asSaleAutoUpdateWithCreateBatchMenthod(Val(Text8.Text))
        End If

        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.I Then

            Dim C As String
            C = TextPrd.Text
            If C = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            Dim Co As Integer
            Co = Val(TextPrd.AccessibleDescription)
            Dim BatchCommandQuery As String
            Dim StrBatchNo As String
            StrBatchNo = Text13.Text.Trim
            BatchCommandQuery = "select val(stock.salerate) + val(stock.instrate) as rate from stock where pno1 = " & LTrim(RTrim(Str(Co))) & " And Batchno ='" & Replace(StrBatchNo, "'", "''") & "'"
            Dim RegBatch As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim IsBatchRecordCount As Integer
            RegBatch = Db.OpenRecordset(BatchCommandQuery, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            IsBatchRecordCount = 0
            IsBatchRecordCount = RegBatch.RecordCount
            If IsBatchRecordCount > 0 Then
                Text8.Text = RegBatch.Fields("rate").Value
            End If

        End If

        ' Ctrl+Shift+K saves the current non-zero rate for this party and product; with no party
        ' text it exits silently.
        If e.Control = True And e.Shift = True And e.KeyCode = System.Windows.Forms.Keys.K Then

            Dim T As String
            T = TextPrd.Text
            If T = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            Dim L As Integer
            L = Val(TextPrd.AccessibleDescription)
            Dim Lt As String
            Lt = TextParty.Text
            If Lt = "" Then
                Exit Sub
            End If
            Dim l4 As Integer
            Dim l3 As Integer
            Dim P As Long
            l4 = Len(Lt)
            For l3 = l4 To 1 Step -1
                If Mid(Lt, l3, 1) = " " Then Exit For
            Next l3

            ' If the party text has no space, the loop ends with l3 at 0, so Mid starts at 1 and
            ' takes the whole text.
            P = Val(Mid(Lt, l3 + 1, Len(Lt)))
            If Val(Text8.Text) = 0 Then Exit Sub
            dmSaveSaleRateForParty_ProductWise(P, L, Val(Text8.Text))

        End If

    End Sub

    ''' <summary>
    ''' Returns the stock table's own spelling of a column matched without regard to case, so
    ''' "salerate" returns "SaleRate" if that is the stored name; "" means no such column, and the G
    ''' branch then skips its query.
    ''' </summary>
    Private Function dmStockTableFieldName(ByVal fieldName As String) As String
        For Each fld As Microsoft.Office.Interop.Access.Dao.Field In Db.TableDefs("stock").Fields
            If String.Equals(fld.Name, fieldName, StringComparison.OrdinalIgnoreCase) Then
                Return fld.Name
            End If
        Next
        Return ""
    End Function

#End Region

End Class
