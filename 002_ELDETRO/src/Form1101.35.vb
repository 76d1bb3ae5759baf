' Event handlers for an entry form that records product lines against a party. They cover closing
' and clean-up, amount formatting, godown stock checks, input highlighting, product-detail typing,
' credit due dates, cash or credit visibility, and filling product details when a product is
' chosen. The handlers share module-level state: the drill-down flags with DispStack and
' DispRecord, the sms* and as* fields, and the DAO tables Mytable3 and Mytable8. The current index
' and seek position of those tables carry over from one handler to the next. Most handlers use On
' Error Resume Next, so a failing step is skipped and the handler continues.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.PrinterHelper
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs when the form closes. A form opened by drill-down either uploads the stack, if it was
    ''' changed, or returns to the form below it. It then turns validation off and rejects pending
    ''' entries while the Accept caption is still shown.
    ''' </summary>
    Private Sub Form1101_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Dim frm As Form
        If drildownvar = True Then
            If upstackmodify = True Then
                ' Uploading the changed stack takes the place of restoring the previous form, and
                ' the flag is cleared so the upload runs only once.
                CheckUpLoadStack = PmsUtl.UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                If drildownvar = True Then
                    ' DispStack is lowered before indexing, so the form restored is the one below
                    ' this one. For example, 3 becomes 2 and the form held at DispRecord(2, 1) is
                    ' brought to the front and maximized.
                    DispStack = DispStack - 1
                    frm = DispRecord(DispStack, 1)
                    frm.BringToFront()
                    frm.WindowState = FormWindowState.Maximized
                    chkvar = True
                End If
            End If
        End If
        ' With auto-validation disabled, focus changes while the form closes do not run Validating
        ' handlers.
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        ' The button caption acts as a mode flag. While it reads "&Accept", entries are still
        ' pending, so they are rejected for the number in Text5 and this window's handle.
        If Command2.Text = "&Accept" Then
            pmsessgballTransferout.JK_RejectAll(Text5.Text, "transferout", Me.Handle.ToInt32, 1, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Puts 0.00 in the box whenever its text becomes "NaN".
    ''' </summary>
    Private Sub Text68_TextChanged(sender As Object, e As EventArgs) Handles Text68.TextChanged
        On Error Resume Next
        If Text68.Text = "NaN" Then Text68.Text = "0.00"
    End Sub
    ''' <summary>
    ''' Val reads only the leading number, so "12.5abc" becomes 12.50 and a blank box becomes 0.00.
    ''' The result has two decimals and no thousands separators.
    ''' </summary>
    Private Sub Text62_Leave(sender As Object, e As EventArgs) Handles Text62.Leave
        On Error Resume Next
        Text62.Text = Format(Val(Text62.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' Same two-decimal normalisation as Text62.
    ''' </summary>
    Private Sub Text68_Leave(sender As Object, e As EventArgs) Handles Text68.Leave
        On Error Resume Next
        Text68.Text = Format(Val(Text68.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' Clears the shared invoice, party and scheme fields so the next form that uses them does not
    ''' see this form's values.
    ''' </summary>
    Private Sub Form1101_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        l = 0
        less = 0
        P_Cl = Nothing
        qw = Nothing
        prodPos = 0
        p_PrdCount = 0
        p_ProdForm = Nothing
        smsInvNo = Nothing
        smsInvDate = Nothing
        smsInvTime = Nothing
        smsCashCredit = Nothing
        smsPartyName = Nothing
        smsPartyCode = 0
        smsNOItem = 0
        smsGross = 0
        smsAmount = 0
        smsTaxAmt = 0
        smsDiscAmount = 0
        smsPaidAmt = 0
        smsBalanceAmt = 0
        smsPPhone1 = Nothing
        smsPPhone2 = Nothing
        smsPPhone3 = Nothing
        smsPAdd1 = Nothing
        smsPAdd2 = Nothing
        smsPAdd3 = Nothing
        smsPCity = Nothing
        smsPState = Nothing
        smsPBSTNo = Nothing
        smsPCSTNo = Nothing
        smsPFax = Nothing
        smsPEmail = Nothing
        smsPDLNo = Nothing
        smsPPinCode = Nothing
        smsEntryName = Nothing
        smsLrNo = Nothing
        smsLrDate = Nothing
        smsTrans = Nothing
        smsCases = 0

        asDPackStatus = 0
        asLastInvGross = Nothing
        asCheckSchemeOnLostFocus = False
        asDoNotClearScheme = False
    End Sub
    ''' <summary>
    ''' Checks godown stock when the godown box loses focus, but only while the "GodNegative"
    ''' parameter is off. One path uses batch-wise stock for batch Text13 in godown Combo16. The
    ''' other uses the product's stock in godown Combo15 as of the date in Text6.
    ''' </summary>
    Private Sub Combo15_LostFocus(sender As Object, e As EventArgs) Handles Combo15.LostFocus
        On Error Resume Next
        Dim chkGodownStock As Double, GDN As Integer, PNO As Integer, Bno As String = String.Empty, IssuedQty As Double
        If pmsIxvalinEnt = True Then
            If GetParameterDataTable("GodNegative", False, 0) = False And Trim(Combo16.Text) <> "" Then
                GDN = 0
                ' The product number is kept in TextPrd.AccessibleDescription rather than in its
                ' text.
                PNO = Val(TextPrd.AccessibleDescription)
                Bno = Text13.Text.Trim()
                If Trim(Combo16.Text) <> "" Then
                    chkGodownStock = StockPno1BatchGodown(Val(PNO), Bno.Trim(), Trim(Combo16.Text))
                    ' The required quantity is Text23 + Text19 + Text45, plus IssuedQty, which
                    ' stays 0 here. For example, stock 10 against 8 + 2 + 1 = 11 shows the message
                    ' with Stock = 10 and sends focus back to Text23.
                    If chkGodownStock < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) + IssuedQty Then
                        MsgBox("Stock in Godown " & Combo16.Text & Chr(13) & "  Stock = " & chkGodownStock - IssuedQty, MsgBoxStyle.Information)
                        Text23.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Else
            If GetParameterDataTable("GodNegative", False, 0) = False Then
                chkGodownStock = PmsUtl.Sk_ProdGodownQty(Val(TextPrd.AccessibleDescription), Combo15.Text, CDate(Text6.Text))
                If chkGodownStock < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) Then
                    MsgBox("Stock Negative in Godown " & Combo15.Text & Chr(13) & "  Stock = " & chkGodownStock, MsgBoxStyle.Information)
                    Text23.Focus()
                    Exit Sub
                End If
            End If
        End If
        chkGodownStock = 0
        GDN = 0
        PNO = 0
        Bno = Nothing
        IssuedQty = 0
    End Sub
    ''' <summary>
    ''' Shows whether Combo15 is a tab stop, as True or False.
    ''' </summary>
    Private Sub Label94_Click(sender As Object, e As EventArgs) Handles Label94.Click
        MsgBox(Combo15.TabStop)
    End Sub
    ''' <summary>
    ''' Highlights the number box and selects its text. While NewProductNameFromMasterCalling holds
    ''' a name, focus goes straight on to TextPrd instead.
    ''' </summary>
    Private Sub Text5_GotFocus(sender As Object, e As EventArgs) Handles Text5.GotFocus
        On Error Resume Next
        Dim bb As Integer
        TextSelect(Text5)
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Focus()
            Exit Sub
        End If
        ' The selection length comes from the trimmed text, so trailing spaces stay unselected.
        ' This replaces the selection made by SelectAll above.
        bb = Text5.Text.Trim.Length
        If bb > 0 Then
            Text5.SelectionStart = 0 'Sends the cursor to the start of the text
            Text5.SelectionLength = bb
        End If
        bb = 0
    End Sub
    ''' <summary>
    ''' Highlights the date box and selects its trimmed text, in the same way as Text5.
    ''' </summary>
    Private Sub Text6_GotFocus(sender As Object, e As EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        Dim bb As Integer
        TextSelect(Text6)
        Text6.BackColor = System.Drawing.Color.Lime
        bb = Text6.Text.Trim.Length
        If bb > 0 Then
            Text6.SelectionStart = 0 'Sends the cursor to the start of the text
            Text6.SelectionLength = bb
        End If
        bb = 0
    End Sub
    ''' <summary>
    ''' Highlights the time box and selects its text.
    ''' </summary>
    Private Sub txtTime_GotFocus(sender As Object, e As EventArgs) Handles txtTime.GotFocus
        On Error Resume Next
        TextSelect(txtTime)
        txtTime.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' In the product-detail box, End hides Frame8 and moves focus to Combo10 when that box is
    ''' visible. F9 opens the conversion dialog.
    ''' </summary>
    Private Sub Textprddetail_KeyDown(sender As Object, e As KeyEventArgs) Handles Textprddetail.KeyDown
        On Error Resume Next
        If Combo10.Visible = True Then
            If e.KeyCode = Keys.End Then
                Combo10.Focus()
            End If
        End If
        If e.KeyCode = Keys.F2 And e.Shift = False Or e.KeyCode = Keys.F2 And e.Control = True Or e.KeyCode = Keys.F2 And e.Alt = True Or e.KeyCode = Keys.Insert Then
        End If

        If e.KeyCode = Keys.End Then
            Frame8.Visible = False
        End If

        ' A new converter object is created on every key press, whether or not F9 was pressed.
        Dim objHindiTyping As New PmsEngToHinConverterNet4.main
        If e.KeyCode = Keys.F9 Then
            objHindiTyping.ShowRegistrationFormDialog("http://converter.example/fl/enTohiConvertor.aspx")

            ' Converted text replaces the box contents only when it is not blank. Focus then
            ' returns to the box.
            If LTrim(RTrim(objHindiTyping.getHindiText)) <> "" Then
                Textprddetail.Text = objHindiTyping.getHindiText
            End If
            Textprddetail.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Letters a to z (codes 97 to 122) are shifted down by 32 to upper case, and an apostrophe
    ''' (39) becomes the null character. The number of Enter presses in a row is stored in
    ''' AccessibleDescription.
    ''' </summary>
    Private Sub Textprddetail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Textprddetail.KeyPress
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        If Asc(e.KeyChar) = 39 Then e.KeyChar = Chr(0)
        If Asc(e.KeyChar) = 13 Then
            ' The third Enter in a row hides Frame8 and calls KeyF. Any other key resets the
            ' count, so Enter, 'A', Enter leaves the count at 1.
            Textprddetail.AccessibleDescription = Val(Textprddetail.AccessibleDescription) + 1
            If Val(Textprddetail.AccessibleDescription) = 3 Then
                Textprddetail.AccessibleDescription = 0
                Frame8.Visible = False
                KeyF(e)
            End If
        Else
            Textprddetail.AccessibleDescription = 0
        End If
    End Sub

    Private Sub Textprddetail_Leave(sender As Object, e As EventArgs) Handles Textprddetail.Leave
        On Error Resume Next
        ' Restores the white background when focus leaves.
        Textprddetail.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Works out the due date when Text18 gets focus. Credit days come from the party master, or
    ''' from the party's credit detail for the selected bill series.
    ''' </summary>
    Private Sub Text18_GotFocus(sender As Object, e As EventArgs) Handles Text18.GotFocus
        On Error Resume Next
        Dim RsCrDt As Microsoft.Office.Interop.Access.Dao.Recordset, strbillno As String = String.Empty, strqry As String = String.Empty

        Mytable3.Index = "party1" : Text18.SelectAll()
        Dim strparty As String
        Dim LSp As Integer, pbcode As Integer
        strparty = TextParty.Text
        If strparty = "" Then Exit Sub
        ' The party code is the text after the last space. For example, "ABC TRADERS 105" gives
        ' 105. With no space, LastIndexOf returns -1, so the whole text is used.
        LSp = strparty.LastIndexOf(" ") + 1
        ' If the trailing part is not numeric, the conversion fails and Resume Next leaves pbcode
        ' at 0.
        pbcode = strparty.Substring(LSp)
        Mytable3.Seek("=", pbcode)
        Dim tcrDays As Integer
        tcrDays = Mytable3.Fields("creditdays").Value()

        If cmbSeriesName.Text.Trim.Length > 0 Then
            strbillno = cmbSeriesName.Text.Trim
            ' The series name is passed as a DAO parameter. If the query returns no row, reading
            ' the field fails and tcrDays keeps the party-master value.
            strqry = "PARAMETERS pSeriesName Text ( 255 ); select partycreditdetail.Creditdays from partycreditdetail where seriesno in (select billseries.serialno from billseries where seriesname=[pSeriesName]) and pcode = " & pbcode.ToString.Trim
            Dim QdCrDt As Microsoft.Office.Interop.Access.Dao.QueryDef = Db.CreateQueryDef("", strqry)
            QdCrDt.Parameters("pSeriesName").Value = strbillno
            RsCrDt = QdCrDt.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            tcrDays = RsCrDt.Fields("Creditdays").Value()
        End If
        ' The due date is set only for Credit, and the comparison ignores case.
        If Combo9.Text.Trim.ToLower = "Credit".ToLower Then
            ' NoMatch reflects the party seek above. A valid date in Text30 on the other form
            ' takes priority over Text6. For example, 01/04 with 30 credit days gives 01/05.
            If Not Mytable3.NoMatch And tcrDays > 0 Then
                If IsDate(pmsFrmTransferoutObjectControls.Text30.Text) Then
                    Text18.Text = Format(CDate(pmsFrmTransferoutObjectControls.Text30.Text).AddDays(tcrDays), "dd/MM/yyyy")
                Else
                    Text18.Text = Format(CDate(Text6.Text).AddDays(tcrDays), "dd/MM/yyyy")
                End If
                Text18.SelectAll()
            Else
                ' With no party match, or zero credit days, the due date is the entry date itself.
                Text18.Text = Format(CDate(Text6.Text), "dd/MM/yyyy")
                Text18.SelectAll()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cash hides the due-date label and box. Any other mode shows them and puts the box back in
    ''' the tab order, and the currency button visibility is then refreshed.
    ''' </summary>
    Private Sub Combo9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combo9.SelectedIndexChanged
        On Error Resume Next
        If Combo9.Text.Trim.ToUpper = "CASH" Then
            Label1.Visible = False
            Text18.Visible = False
        Else
            Label1.Visible = True
            Text18.Visible = True
            Text18.TabStop = True
        End If
        UpdateCurrencyBoxButtonVisibility()
    End Sub
    ''' <summary>
    ''' Same as the selection handler, so typed text and picked items give the same visibility.
    ''' </summary>
    Private Sub Combo9_TextChanged(sender As Object, e As EventArgs) Handles Combo9.TextChanged
        On Error Resume Next
        If Combo9.Text.Trim.ToUpper = "CASH" Then
            Label1.Visible = False
            Text18.Visible = False
        Else
            Label1.Visible = True
            Text18.Visible = True
            Text18.TabStop = True
        End If
        UpdateCurrencyBoxButtonVisibility()
    End Sub

    ''' <summary>
    ''' Fills product details when the product box loses focus. It resolves the product, seeks it in
    ''' Mytable8 on the "product1" index, and sets discounts, tax, packing, rack, company and
    ''' opening stock.
    ''' </summary>
    Private Sub TextPrd_LostFocus(sender As Object, e As EventArgs) Handles TextPrd.LostFocus
        On Error Resume Next
        Dim Ro1 As String, NameSearch As String = String.Empty, PNo1 As Integer, tmpMatch As Object
        Dim Sname As String = String.Empty, discval As Double
        Dim strTaxVatState As String = ""
        tmpMatch = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
        NameSearch = tmpMatch
        Label14.BackColor = ColorTranslator.FromOle(&HC0E0FF)
        Sname = TextPrd.Text
        If Sname = "" Then Exit Sub
        PNo1 = Val(TextPrd.AccessibleDescription)
        Mytable8.Index = "product1"

        Mytable8.Seek("=", Val(PNo1))

        ' DISCOUNT SINGLE FIELD STARTS
        If Not Mytable8.NoMatch = True Then

            ' When the "tstoponmaster" parameter is on and Text21 holds a value, the four discount
            ' boxes are cleared. That value then goes into Text32 and discount box 4. Otherwise
            ' discounts come from DiscountMasterDistribution.
            If GetParameterDataTable("tstoponmaster", False, 0) = True And Text21.Text.Trim.Length > 0 Then
                txtDiscCommon(4).Text = ""
                txtDiscCommon(5).Text = ""
                txtDiscCommon(6).Text = ""
                txtDiscCommon(7).Text = ""
                Text32.Text = Format(Val(Text21.Text), "#####0.00")
                If GetParameterDataTable("tstoponmaster", False, 0) <> 0 Then
                    txtDiscCommon(4).Text = Format(Val(Text21.Text), "#####0.00")
                End If
            Else
                discval = DiscountMasterDistribution(Me, "")
            End If

            ' When "tstoponmastertax" is on and Combo7 has text, that tax is copied and the
            ' product's own tax fields are ignored.
            If GetParameterDataTable("tstoponmastertax", False, 0) = True And Combo7.Text.Trim.Length > 0 Then
                Combo10.Text = Combo7.Text.Trim

            Else
                ' With a party state code that matches statecode in Mytable1000's current record,
                ' touttax is used, or saletax if touttax is blank. A different state uses the
                ' first non-blank of TOUTTAXRETAIL, saletaxRetail, touttax and saletax. With no
                ' state code, touttax or saletax is used.
                strTaxVatState = ""
                strTaxVatState = txtCommon(5).Text
                If strTaxVatState <> "" Then
                    If strTaxVatState = Mytable1000.Fields("statecode").Value Then
                        If Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                            Combo10.Text = Mytable8.Fields("touttax").Value
                        Else
                            Combo10.Text = Mytable8.Fields("saletax").Value
                        End If
                    Else
                        If Mytable8.Fields("TOUTTAXRETAIL").Value.ToString.Trim.Length > 0 Then
                            Combo10.Text = Mytable8.Fields("TOUTTAXRETAIL").Value
                        ElseIf Mytable8.Fields("saletaxRetail").Value.ToString.Trim.Length > 0 Then
                            Combo10.Text = Mytable8.Fields("saletaxRetail").Value
                        Else
                            If Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                                Combo10.Text = Mytable8.Fields("touttax").Value
                            Else
                                Combo10.Text = Mytable8.Fields("saletax").Value
                            End If
                        End If
                    End If
                Else
                    If Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                        Combo10.Text = Mytable8.Fields("touttax").Value
                    Else
                        Combo10.Text = Mytable8.Fields("saletax").Value
                    End If
                End If
                ' END VAT STATE CHECKED
            End If
            ' The box caption shows noofcase, then noofcase-packing when packing is not 0, then
            ' all three when dpack is not 0. For example, 12, 6 and 0 give "Box(Unit):12-6".
            If IsDBNull(Mytable8.Fields("noofcase").Value) = False Then
                If Mytable8.Fields("noofcase").Value.ToString() <> 0 Then
                    Ro1 = Mytable8.Fields("noofcase").Value
                Else
                    Ro1 = 0
                End If
            Else
                Ro1 = 0
            End If

            'ADDED ONLY StRING TO SHOW BOX UNIT IN Xs FORMAT
            If Mytable8.Fields("packing").Value <> 0 Then
                Ro1 = Mytable8.Fields("noofcase").Value & "-" & Mytable8.Fields("packing").Value
            End If
            If Mytable8.Fields("dpack").Value <> 0 Then
                Ro1 = Mytable8.Fields("noofcase").Value & "-" & Mytable8.Fields("packing").Value & "-" & Mytable8.Fields("dpack").Value
            End If
            Label46.Text = "Box(Unit):" & Ro1

            If Mytable8.Fields("rack").Value.ToString.Trim.Length > 0 Then
                Label10.Text = "Rack: " & Mytable8.Fields("rack").Value
            Else
                Label10.Text = " "
            End If
            ' Mytable3 is searched on whatever index it currently has, which Text18_GotFocus sets
            ' to "party1". The name of the matched company goes to Label28.
            Mytable3.Seek("=", Mytable8.Fields("company").Value)

            If Not Mytable3.NoMatch Then Label28.Text = " " & Mytable3.Fields("pname").Value.ToString.Trim() Else Label28.Text = ""
            ' The pack caption joins pack1 and pack2, for example "10 X 15".
            Text51.Text = Mytable8.Fields("pack1").Value.ToString.Trim & " X " & Mytable8.Fields("pack2").Value.ToString.Trim
            lblUnitNo.Text = Mytable8.Fields("unit").Value
        End If
        ''============== oPENING sTOCK cALCULATION sTARTS========================
        Dim stcheck As String = String.Empty, oPNO As Integer, strQry As String = String.Empty
        stcheck = TextPrd.Text

        If stcheck = "" Then Exit Sub
        oPNO = Val(TextPrd.AccessibleDescription)
        ' Opening stock is the sum of the product's positive stock quantities. A null sum, meaning
        ' no rows, writes "0" to the challan box on the other form and leaves Text53 unchanged.
        strQry = "select sum(quantity) as qty from stock where (pno1=" & oPNO.ToString.Trim & " and quantity>0)"
        mytemp = Db.OpenRecordset(strQry, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(mytemp.Fields("Qty").Value) Then
            pmsFrmTransferoutObjectControls.txtChallanNo.Text = "0"
        Else
            ' Fractional totals are shown with up to three decimals, so 12.3456 becomes 12.346.
            ' Whole totals are shown as they are.
            If Int(mytemp.Fields("Qty").Value) <> (mytemp.Fields("Qty").Value) Then
                Text53.Text = Format(Val(mytemp.Fields("Qty").Value.ToString), "########0.0##")
            Else
                Text53.Text = mytemp.Fields("Qty").Value
            End If
        End If
        ' The godown box is reset to the value kept in its Tag.
        Combo15.Text = Combo15.Tag
        '==== END OPeNING sTOCK ==================
        ''============== END OPEnING Stock Calculation ========================
        oPNO = 0
        stcheck = Nothing
        Ro1 = 0
        PNo1 = 0
        Sname = Nothing
        NameSearch = Nothing
        strTaxVatState = Nothing
    End Sub
    ''' <summary>
    ''' Enter moves focus along the visible discount boxes, skipping hidden ones and ending at
    ''' Text1. For example, from box 5 it goes to 6, or to 7 if 6 is hidden, or to Text1 if both are
    ''' hidden. The sender decides the target.
    ''' </summary>
    Private Sub _txtDiscCommon_4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _txtDiscCommon_4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If sender Is _txtDiscCommon_4 Then
                _txtDiscCommon_5.Focus()
            ElseIf sender Is _txtDiscCommon_5 Then
                If _txtDiscCommon_6.Visible Then
                    _txtDiscCommon_6.Focus()
                ElseIf _txtDiscCommon_7.Visible Then
                    _txtDiscCommon_7.Focus()
                Else
                    Text1.Focus()
                End If
            ElseIf sender Is _txtDiscCommon_6 Then
                If _txtDiscCommon_7.Visible Then
                    _txtDiscCommon_7.Focus()
                Else
                    Text1.Focus()
                End If
            ElseIf sender Is _txtDiscCommon_7 Then
                Text1.Focus()

            End If
            If sender Is _txtDiscCommon_0 Then
                _txtDiscCommon_5.Focus()
            ElseIf sender Is _txtDiscCommon_1 Then
                If _txtDiscCommon_6.Visible Then
                    _txtDiscCommon_6.Focus()
                ElseIf _txtDiscCommon_7.Visible Then
                    _txtDiscCommon_7.Focus()
                Else
                    Text1.Focus()
                End If
            ElseIf sender Is _txtDiscCommon_2 Then
                If _txtDiscCommon_7.Visible Then
                    _txtDiscCommon_7.Focus()
                Else
                    Text1.Focus()
                End If
            ElseIf sender Is _txtDiscCommon_3 Then
                Text1.Focus()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the tax detail form modally, with this form as its owner.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        pmsFrmTaxDetail_TOUT.ShowDialog(Me)
    End Sub
End Class
