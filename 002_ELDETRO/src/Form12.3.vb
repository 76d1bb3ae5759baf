' Event handlers for the credit note entry form, Form12. Command1 checks the product line being
' typed and runs CreditCalAdd and AddCreditDetailSC. It then adds the line's amounts to the bill
' totals and writes the line into ListGrid3, either as a new row or over the row named in Text54.
' It also stores the line's tax and multi-unit details and clears the entry boxes for the next
' line. Command11 confirms and deletes the current credit note, its tax details and its extra
' info, logs the deletion and resets the form. The other buttons open master and party forms, turn
' red on focus and lime on leaving, and show the favourites menu on right-click.
Imports PmsEngToHinConverterNet4v2.conversion
Imports System.IO
Imports System.Net.Http.Headers
Imports zxing
Imports System.Drawing.Printing
Imports PMSWNET.pmsClsMultiUnit_UC
Imports PmsEssacNet4v2
Imports PMSWNET.PmsUtl
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Checks run in a fixed order and each failure exits before anything changes, so the grid and
	''' totals are only touched once every check passes. The grid row index ff, and the position key
	''' ch1 derived from it, link the grid row to the multi-unit and tax records written further
	''' down.
	''' </summary>
	Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        'On Error Resume Next
        Const strTable As String = "credit"

        Dim pass2, case1, case2, case3, case4 As Integer


        Dim f As String = String.Empty

        Dim rem3 As Double

        Dim msg As String
        Dim msg2 As String
        Dim sss As String
        Dim g As Integer

        ' The lock key is the table name joined to the invoice number, checked against this
        ' window's handle, so another window holding the same invoice blocks the add.
        If asCheckUsedInvoice(strTable & Text6.Text, CInt(Handle)) Then
            MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Exit Sub
        End If

        If Text43.Text.Trim.Length <= 0 Then
            MsgBox("Please Decide The Product Status First")
            Text43.Focus()
            Exit Sub
        End If
        If Text44.Text.Trim.Length <= 0 Then
            MsgBox("Please Select The Product First")
            Text44.Focus()
            Exit Sub
        End If

        If Text50.Text.Trim.Length <= 0 Then
            MsgBox("Please Select The Tax Plan First")
            Text50.Focus()
            Exit Sub
        End If
        ' A godown is required only when the "godown" parameter is on; otherwise Text52 may stay
        ' blank.
        If GetParameterDataTable("godown", False) = True Then
            If Text52.Text.Trim.Length = 0 Then
                MsgBox("Please Select The Godown")
                Text52.Focus()
                Exit Sub
            End If
        End If

        If Val(Text10.Text) < 0 Then
            MsgBox("Please Enter the Rate First")
            Text10.Focus()
            Exit Sub
        End If

        ' A zero rate is allowed only after confirmation, and No is the default button, so
        ' pressing Enter cancels. A negative rate was already rejected above.
        If Val(Text10.Text) = 0 Then
            Dim flagok As Integer
            flagok = MsgBox("Please Check the Rate!", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Product Batch Wise Rate Is Zero")
            If flagok = vbNo Then
                Text10.Focus()
                Exit Sub
            End If
        End If

        ' Val returns 0 for blank or non-numeric text, so an empty quantity box fails this check
        ' too.
        If Val(Text3.Text) <= 0 Then
            MsgBox("Please Enter the Quantity First")
            Text3.Focus()
            Exit Sub
        End If

        If Text13.Text.Trim.Length <= 0 Then
            MsgBox("Please Enter the Batch No. First")
            Text13.Focus()
            Exit Sub
        End If


        ' A scheme (Text11) and a free quantity (Text26) cannot both be given on one line.
        If Text11.Text.Trim.Length > 0 And Val(Text26.Text) > 0 Then
            MsgBox("Please Check Scheme & Free is Simultaneously !!!")
            Text26.Focus()
            Exit Sub
        End If

        msg = String.Empty
        ' Runs only under GST when the HSN box is empty. ASKFOREMPTYHSN value 1 warns and carries
        ' on, 2 asks and stops on No, and 3 refuses. Any other value, or no matching parameter
        ' row, lets the line through silently.
        If pmsGSTActive Then
            If txtCommon(6).Text.Trim = "" Then
                Dim dr1() = GetParameter2DataTable("fieldname1='ASKFOREMPTYHSN' AND FIELDVALUE1>0")
                If dr1.Length > 0 Then
                    If CDbl(dr1(0).Item("fieldvalue1").ToString) = 1 Then
                        MsgBox("Selected Product Has No HSN Code.", MsgBoxStyle.Information, "PMS")
                    ElseIf CDbl(dr1(0).Item("fieldvalue1").ToString) = 2 Then
                        msg = "Selected Product Has No HSN No. Do You Want To Continue Without HSN Code?"
                        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PMS") = MsgBoxResult.No Then Exit Sub
                    ElseIf CDbl(dr1(0).Item("fieldvalue1").ToString) = 3 Then
                        MsgBox("Selected Product Has No HSN Code. Can Not Proceed.", MsgBoxStyle.Information, "PMS")
                        Exit Sub
                    End If
                End If
            End If
        End If
        msg2 = String.Empty
        ' msg2 is filled here and later passed to pmsSetTaxDetails, so this call must come before
        ' the tax details are saved.
        Call CreditCalAdd(Me, msg2)
        frameAddedQty.Visible = False

        Frame6.Visible = False
        Call AddCreditDetailSC()

        ' Text7 counts lines, and the goods, Text4 and Text20 totals each grow by this line's
        ' values. rem3 is the unrounded bill figure. Example: 100 + 18 - 5 + 0.40 = 113.40 gives
        ' Text16 = 113.00 and Text25 = -0.40. Math.Round uses round-half-to-even, so 112.50 rounds
        ' to 112.
        Text7.Text = Val(Text7.Text) + 1
        Text5.Text = Format(Val(Text5.Text) + Val(Text8.Text), "########0.00")
        Text18.Text = Format(Val(Text18.Text) + Val(Text4.Text), "########0.00")
        Text17.Text = Format(Val(Text17.Text) + Val(Text20.Text), "########0.00")
        rem3 = Val(Text5.Text) + Val(Text18.Text) - Val(Text17.Text) + Val(Text38.Text)


        Text25.Text = Format(Math.Round(rem3) - rem3, "########0.00")
        Text25.Text = Format(Math.Round(rem3) - rem3, "########0.00")
        Text16.Text = Format(Math.Round(rem3), "########0.00")
        Dim ff As Integer
        Dim ff1 As Integer
        Dim f2 As Integer = 0
        ' With Text54 empty a row is appended, and ff is the old row count, which is the new row's
        ' index: Rows 3 gives ff 3 and Rows becomes 4. Otherwise Text54 holds the index of the row
        ' being edited, and that row is overwritten in place.
        If Text54.Text = "" Then
            ff1 = 0
            ff = ListGrid3.Rows

            ListGrid3.Rows = ff + 1

        Else
            ff1 = 1
            ff = Val(Text54.Text)

        End If

        ListGrid3.set_TextMatrix(ff, 0, Text43.Text.Trim)
        ListGrid3.set_TextMatrix(ff, 1, Text44.Text.Trim)
        ListGrid3.set_TextMatrix(ff, 2, Text13.Text.Trim)
        ' An untouched masked box holds only its separators: "//" for the dd/MM/yyyy mask or "/"
        ' for the MM/yyyy mask set when the boxes are cleared. That case stores a blank; anything
        ' else must parse with CDate.
        If Text12.Text.Replace(" ", "") = If(UseDateInDMY, "//", "/") Then
            ListGrid3.set_TextMatrix(ff, 3, "")
        Else
            ListGrid3.set_TextMatrix(ff, 3, Format(CDate(Text12.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        End If
        ListGrid3.set_TextMatrix(ff, 4, Format(Val(Text21.Text), "########0.00"))
        ListGrid3.set_TextMatrix(ff, 5, Val(Text3.Text))
        ListGrid3.set_TextMatrix(ff, 6, Val(Text26.Text))

        '''new added on 07-09-2009
        ListGrid3.set_TextMatrix(ff, 7, Text11.Text.Trim)
        ListGrid3.set_TextMatrix(ff, 8, DecimalUpto24(Text10))

        ListGrid3.set_TextMatrix(ff, 9, Format(Val(Text14.Text), "########0.00"))

        ListGrid3.set_TextMatrix(ff, 10, Format(Val(txtRpl.Text), "########0.00"))

        ListGrid3.set_TextMatrix(ff, 11, Format(Val(Text8.Text), "########0.00"))

        ListGrid3.set_TextMatrix(ff, 12, Text9.Text)
        ListGrid3.set_TextMatrix(ff, 13, Text24.Text)
        ListGrid3.set_TextMatrix(ff, 14, Format(Val(Text20.Text), "########0.00"))

        ListGrid3.set_TextMatrix(ff, 15, Text50.Text.Trim)
        ListGrid3.set_TextMatrix(ff, 16, Format(Val(Text4.Text), "########0.00"))
        'added on 09/03/07
        ListGrid3.set_TextMatrix(ff, 17, Text23.Text.Trim)

        ListGrid3.set_TextMatrix(ff, 19, Val(Text45.Text))

        ListGrid3.set_TextMatrix(ff, 20, Text39.Text.Trim)
        ListGrid3.set_TextMatrix(ff, 21, Text40.Text.Trim)
        ListGrid3.set_TextMatrix(ff, 18, Text52.Text.Trim)
        ' Unlike the expiry date, this date always uses the dd/MM/yyyy mask.
        If MaskEdBox1.Text.Replace(" ", "") = "//" Then
            ListGrid3.set_TextMatrix(ff, 22, "")
        Else
            ListGrid3.set_TextMatrix(ff, 22, Format(CDate(MaskEdBox1.Text), "dd/MM/yyyy"))

        End If
        ListGrid3.set_TextMatrix(ff, 23, txtSalesPer.Text)
        ListGrid3.set_TextMatrix(ff, 24, Text57.Text) 'added on 26/05/2016
        ListGrid3.set_TextMatrix(ff, 26, txtPrdDisc.Text) ' added on 29/06/2016

        ' The HSN text and the value kept in its Tag go into columns 27 and 28.
        ListGrid3.set_TextMatrix(ff, 27, txtCommon(6).Text)
        ListGrid3.set_TextMatrix(ff, 28, txtCommon(6).Tag)

        ' Rate of Product Before Adding Inst & Trade
        ListGrid3.set_TextMatrix(ff, 32, instrateTextBox.Text)
        ListGrid3.set_TextMatrix(ff, 33, traderateTextBox.Text)
        '----------------------------


        Dim ch1 As Integer = ff
        ' Column 29 holds the line's position key ch1, which also keys the multi-unit and tax
        ' records. In Accept mode it is the row index. In Modify mode it is txtProdPos when set,
        ' otherwise the previous row's key plus one: a previous key of 7 gives 8.
        If Command2.Text = "&Accept" Then
            ListGrid3.set_TextMatrix(ff, 29, ff)
        ElseIf Command2.Text = "&Modify" Then
            If txtProdPos.Text <> "" Then
                ch1 = CInt(txtProdPos.Text)
                ListGrid3.set_TextMatrix(ff, 29, ch1)
            Else
                Dim ss As Integer = ff - 1
                ch1 = CInt(ListGrid3.get_TextMatrix(ss, 29))
                ch1 += 1
                ListGrid3.set_TextMatrix(ff, 29, ch1)
            End If

        End If
        txtProdPos.Text = ""
        ' Column 30 is blank in Accept mode. In Modify mode a row already flagged "D" becomes "M",
        ' and any other row becomes "N".
        If Command2.Text = "&Accept" Then
            ListGrid3.set_TextMatrix(ff, 30, "")
        Else
            If ListGrid3.get_TextMatrix(ff, 30) = "D" Then
                ListGrid3.set_TextMatrix(ff, 30, "M")
            Else
                ListGrid3.set_TextMatrix(ff, 30, "N")
            End If

        End If

        ListGrid3.set_TextMatrix(ff, 31, Val(txtOrgRate.Text))


        ' For sector 5 or multi-unit use, the unit breakdown is stored under product code, batch
        ' and ch1. The quantity (Q), free (F) and R-type unit text is then appended to columns 5,
        ' 6 and 10, replacing the plain numbers written above; quantity 10 becomes "10" followed
        ' by the returned text.
        If sectorId = 5 Or useMultiUnit = 1 Then
            Dim clsMultiunit As New pmsClsMultiUnit_UC
            clsMultiunit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitcdt, Val(Text45.Text()), Text13.Text.Trim, ch1, lblpack.Text, "Q")
            Dim strInfo As String = String.Empty
            strInfo = clsMultiunit.getTabStripQtyInfo(dtMUnitcdt, Val(Text45.Text()), Text13.Text.Trim, ch1, "Q")

            ListGrid3.set_TextMatrix(ff, 5, Val(Text3.Text) & strInfo)

            strInfo = clsMultiunit.getTabStripQtyInfo(dtMUnitcdt, Val(Text45.Text()), Text13.Text.Trim, ch1, "F")
            ListGrid3.set_TextMatrix(ff, 6, Val(Text26.Text) & strInfo)

            strInfo = clsMultiunit.getTabStripQtyInfo(dtMUnitcdt, Val(Text45.Text()), Text13.Text.Trim, ch1, "R")
            ListGrid3.set_TextMatrix(ff, 10, Val(txtRpl.Text) & strInfo)

        End If

        ' The header row is fixed only once at least one data row exists.
        If ListGrid3.Rows > 1 Then ListGrid3.FixedRows = 1
        pmsSetTaxDetails(pmsFrmTaxDetail_CREDIT, "CREDIT", Text6.Text.Trim, Text41.Text, Text44.Text, Val(Text44.AccessibleDescription), Text13.Text.Trim, ch1, msg2)
        ' DGrid row 2 is copied into the last row of DGrid1, sized to the same column count,
        ' before row 2 is blanked. Reversing these steps would copy empty cells.
        DGrid1.Row = DGrid1.Rows - 1
        DGrid1.Cols = Me.DGrid.Cols
        Dim iii1 As Integer
        For iii1 = 0 To (DGrid.Cols) - 1
            DGrid1.set_TextMatrix(DGrid1.Row, iii1, DGrid.get_TextMatrix(2, iii1))
        Next
        Dim i, j, ix As Integer
        DText2.Text = ""
        For i = 0 To (DGrid.Cols) - 1
            DGrid.set_TextMatrix(2, i, "")
        Next i

        txtCommon(6).Text = ""
        txtCommon(6).Tag = ""

        txtRpl.Text = ""
        Text44.Text = "" 'description

        Text3.Text = ""
        Text26.Text = ""
        Text4.Text = ""


        Text50.Text = "" 'tax plan

        Text52.Text = "" 'godown combo

        Text43.Text = "" 'status

        Text4.Text = ""

        Text9.Text = "" 'scheme

        Text10.Text = "" 'rate

        Text11.Text = "" 'sch upto

        ' Each mask is removed before the text is cleared and then put back, so the box ends up
        ' empty with its mask restored. The expiry mask follows UseDateInDMY, which the blank
        ' check above depends on.
        Text12.Mask = "" 'expiry date
        Text12.Text = ""

        Text12.Mask = If(UseDateInDMY, "##/##/####", "##/####")
        Text40.Text = ""
        MaskEdBox1.Mask = ""
        MaskEdBox1.Text = ""
        MaskEdBox1.Mask = "##/##/####"
        Text40.Text = "" 'formtype

        Text13.Text = "" 'batch

        Text8.Text = ""  'amount

        Text23.Text = "" 'discount on batch wise

        Text14.Text = ""
        Text20.Text = ""
        Text21.Text = ""

        Text39.Text = "" ' ,Price List Code
        txtRpl.Text = ""
        Text24.Text = ""
        Text54.Text = "" 'Add New Product Detail
        txtSalesPer.Text = ""
        Text57.Text = ""
        txtPrdDisc.Text = ""

        txtOrgRate.Text = ""

        ' Rate of Product Before Adding Inst & Trade
        instrateTextBox.Text = ""
        traderateTextBox.Text = ""
        '----------------------------
        If ff1 = 0 Then
            Text43.Focus()
        Else
            ListGrid3.Focus()
        End If
        ' The quantity summary label is recalculated from the whole grid, so it reflects both
        ' added and replaced rows.
        Call DM_CREDIT_TotalQtyCalList_Grid(3, lblQtyDesc, ListGrid3)
		
    End Sub
	
	''' <summary>
	''' Focused buttons are shown red and revert to lime on losing focus; every button on the form
	''' follows this pattern.
	''' </summary>
	Public Sub Command1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.GotFocus
        'On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
		
	End Sub
	
	Private Sub Command1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.LostFocus
        'On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
		
	End Sub
	
	''' <summary>
	''' A right-click offers to add this screen to the favourites menu under "Credit Entry". The
	''' Button, Shift, x and y values are worked out, but only eventArgs.Button is tested.
	''' </summary>
	Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        'On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
		
		
		
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
			Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI") 'add favmenu
		End If
		
	End Sub
	
	
	''' <summary>
	''' Opens the godown master through the conversion library, using the shared pms.G_Con
	''' connection.
	''' </summary>
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        'On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.pmsShowGodownMaster(pms.G_Con)
	End Sub
	
	Private Sub Command10_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.GotFocus
        'On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Red
		
	End Sub
	
	Private Sub Command10_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.LostFocus
        'On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Same right-click favourites behaviour as the other buttons.
	''' </summary>
	Private Sub Command10_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command10.MouseDown
        'On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
		
		
		
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
			Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI") 'add favmenu
		End If
		
	End Sub
	
	''' <summary>
	''' Deletes the credit note in Text6 after an OK/Cancel prompt. Every step after the prompt
	''' needs OK, and CreditCheck returning 2 stops the deletion before any record is removed.
	''' </summary>
	Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        'On Error Resume Next
        Dim ir As MsgBoxResult
        Dim ms, m2 As String
        Dim mbtnOption As MsgBoxStyle
        Dim path As String
        Dim pss As Integer
        Dim s As String
        Dim delProductCode = String.Empty
        ' Called with the series (Text55), the table and its number and date column names, and
        ' this window's handle, before the user is asked anything.
        Call pmsessgballCredit.SK_PrevMultiStrSnoDAOAll(Me, 0, Text6, Text55.Text, "creditno", _
 "", "credit", pms.Db, Text1.Text, "creditdate", 0, 0, _
            0, Text78.Text, 0, Text55.Text, Me.Handle.ToInt32)
        mbtnOption = MsgBoxStyle.OkCancel + MsgBoxStyle.Question

        m2 = Trim(Command11.Text)
        ' Mid from position 2 drops the caption's first character, the accelerator "&". A caption
        ' "&Delete" gives "    Delete !!!", then a new line and "Are You Sure ?".
        ms = Space(4) & Mid(m2, 2, Len(m2)) & " !!! " & Chr(13) & "Are You Sure ?"
        ir = MsgBox(ms, mbtnOption)
        Dim deletedcreditLists As New List(Of PmsUtl.UserLogModel)
        If ir = MsgBoxResult.Ok Then
            ' JK_DeleteAll runs only when the form is not in Accept mode, that is when an existing
            ' note is loaded.
            If Not Command2.Text = String.Concat("&", "Accept") Then
                Call pmsessgballCredit.JK_DeleteAll(Text6.Text, "credit", Me.Handle.ToInt32)

            End If
            Me.Text = String.Concat("Credit Note", " Delete")
            pss = CreditCheck(Me)
            If pss = 2 Then Exit Sub
            ' These flags are all set to True before the note is cleared.
            Showpcode = True
            ShowStatus = True
            ShowProd = True
            showTaxplan = True
            showTaxplan = True
            ShowBillseries = True
            ShowSalesPer = True
            ShowSalesPerBill = True

            Text6.Focus()
            s = "'" & Text6.Text & "'"

            ' The affected product codes are read, using the quoted invoice number, before
            ' DeleteCreditplan runs, and are passed to the stock sync file afterwards.
            delProductCode = dmGetProductListFromDeletedInvoices(s, "CREDITDETAIL", "CREDITNO")

            DeleteCreditplan(Me, deletedcreditLists)
            ' The tax details are saved in DELETE mode, then the form is closed and replaced with
            ' a new instance so the next note starts with no tax rows.
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_CREDIT, "DELETE", "CREDIT", Text6.Text)
            pmsFrmTaxDetail_CREDIT.Close() : pmsFrmTaxDetail_CREDIT = Nothing
            pmsFrmTaxDetail_CREDIT = New pmsFrmTaxDetails

            dmCreateXmlFileForDeletedInvoices(Text6.Text, "CREDITDETAIL", "CREDITNO", "S")

            dmCreateCommonStockFileToSync("", delProductCode)
            If cmdAddlInfo.Visible Then
                ' Mode 2 deletes the other info for this note, and mode 1 then re-reads it into
                ' the same form. Both run only when the extra-info button is visible.
                Call asSaveOtherInfoForm(pmsFrmOtherInfoCDT, Text6.Text, "CDT", 2) '2 for delete
            End If
            If cmdAddlInfo.Visible Then
                Call asReadOtherInfoForm(pmsFrmOtherInfoCDT, Text6.Text, "CDT", 1)
            End If
            ' The log gets the note's totals, read before CreditClear empties them, along with the
            ' entries DeleteCreditplan added to deletedcreditLists.
            WriteUserlog_Thread("Credit Note Delete", Text6.Text, "CREDIT", Val(Text5.Text), Val(Text18.Text), Val(Text17.Text), Val(Text38.Text), "", deletedcreditLists)
            Call CreditClear(Me)
            ' The button captions go back to their new-note state, which the Accept-mode checks in
            ' Command1 and Command11 rely on.
            Command2.Text = "&Accept"
            Command4.Text = "Accept &Print"

            Text6.Focus()
        End If

    End Sub

    Private Sub Command11_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.GotFocus
        'On Error Resume Next
        Command11.BackColor = System.Drawing.Color.Red

    End Sub

    ''' <summary>
    ''' Escape returns focus from the delete button to the invoice number box.
    ''' </summary>
    Private Sub Command11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command11.KeyDown
        'On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text6.Focus()

        End If

    End Sub
	
	Private Sub Command11_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.LostFocus
        'On Error Resume Next
        Command11.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Same right-click favourites behaviour as the other buttons.
	''' </summary>
	Private Sub Command11_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command11.MouseDown
        'On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
		
		
		
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
			Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI") 'add favmenu
		End If
		
	End Sub
	
	''' <summary>
	''' Opens SK_FrmInvseries through SK_MasterForm, passing the series box Text55.
	''' </summary>
	Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        'On Error Resume Next
        Call SK_MasterForm(Text55, My.Forms.SK_FrmInvseries, 1)
	End Sub
	
	Private Sub Command12_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.GotFocus
        'On Error Resume Next
        Command12.BackColor = System.Drawing.Color.Red
		
	End Sub
	
	Private Sub Command12_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.LostFocus
        'On Error Resume Next
        Command12.BackColor = System.Drawing.Color.Lime
		
	End Sub
	
	''' <summary>
	''' Same right-click favourites behaviour as the other buttons.
	''' </summary>
	Private Sub Command12_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command12.MouseDown
        'On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
		
		
		
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
			Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI") 'add favmenu
		End If
		
	End Sub
	
	''' <summary>
	''' Makes Form16 a child of this window, sets PartyCre to 1, points globalPartyCtr at
	''' txtSalesPer and sets focusFlagCRD. It then opens party entry through the MDI menu handler.
	''' Combo2 and TxtgroupNo are preset only after that handler has run.
	''' </summary>
	Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click
        'On Error Resume Next
        ToChild(Handle.ToInt32, My.Forms.Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = txtSalesPer
        focusFlagCRD = True
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        My.Forms.Form16.Combo2.Text = "Management(Personal)"
        My.Forms.Form16.TxtgroupNo.Text = "30"
    End Sub
    ''' <summary>
    ''' Same right-click favourites behaviour as the other buttons.
    ''' </summary>
    Private Sub Command13_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command13.MouseDown
        'On Error Resume Next
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Credit Entry", "mnuacccreent_Click", "MDI") 'add favmenu
        End If
    End Sub
    ''' <summary>
    ''' Same steps as Command13, except globalPartyCtr points at txtSalesPerBill instead of the
    ''' line-level box.
    ''' </summary>
    Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click
        'On Error Resume Next
        ToChild(Handle.ToInt32, My.Forms.Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = txtSalesPerBill
        focusFlagCRD = True
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        My.Forms.Form16.Combo2.Text = "Management(Personal)"
        My.Forms.Form16.TxtgroupNo.Text = "30"
	End Sub
End Class
