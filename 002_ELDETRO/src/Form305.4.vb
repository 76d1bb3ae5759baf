' Event handlers for an entry form that adds product lines to a grid with stock and tax checks,
' looks up a party's payment record, fills and validates the godown list, and opens master forms
' for parties, tax plans, godowns and products. Command1_Click is the main path: it may check
' stock against the entered quantities, validate the line, add it through dmAddSampleDetailInList,
' update running totals and clear the entry fields. The godown combo widens while it has focus and
' shrinks back on Leave, using its Tag to hold the original width. Every handler uses On Error
' Resume Next, so a failing statement is skipped and the rest of the handler still runs.
Option Strict Off
Option Explicit On

Imports DateFormatDll
Imports GstValidation
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Friend Class Form305
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Panel that Shift+Escape in Combo6 hides, and that closing also re-enables Frame2 to Frame5.
    ''' </summary>
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Combo9 As System.Windows.Forms.ComboBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Combo10 As System.Windows.Forms.ComboBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Grid of added lines, with row 0 as the header. Column 0 ends in the product number after its
    ''' last space, and column 2 is compared with the batch number. Column 2, column 5 and column 6
    ''' are added into the already-listed quantity in Command1_Click.
    ''' </summary>
    Public WithEvents MSHFlexList As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Combo8 As System.Windows.Forms.ComboBox
    Public WithEvents Label44 As System.Windows.Forms.Label

    ''' <summary>
    ''' Loads the moneydetail row whose mno equals Combo6's text and whose pcode is the number at
    ''' the end of Combo2's text. It shows the date, credit amount, paid amount and balance.
    ''' </summary>
    Private Sub Combo6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.SelectedIndexChanged
        On Error Resume Next
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lpartyno As Integer
        Dim lpartyC As Integer
        Dim soldtoparty, strsql As String
        Dim lcombo6 As String

        soldtoparty = ""
        pms.Mytable10.Index = "moneydetail1"
        Dim batchselected As String = String.Empty

        ' The mask is removed before the text is blanked and then put back, so the date box ends
        ' up empty but still keeps its pattern.
        Text50.Mask = ""
        Text50.Text = ""
        Text50.Mask = "##/##/####"
        Text49.Text = ""
        Text39.Text = ""
        Text38.Text = ""
        Text36.Text = ""
        lcombo6 = Combo6.Text.Trim
        soldtoparty = Combo2.Text.Trim
        If soldtoparty = "" Then
            MsgBox("Party Not Found.")
            Exit Sub
        End If
        ' Takes the party number after the last space. For "MANAGEMENT(PERSONAL) 30", LastIndexOf
        ' gives 20, so the substring starts at 21 and gives "30". With no space it starts at 0 and
        ' the whole text is used.
        lpartyC = soldtoparty.LastIndexOf(" ") + 1
        lpartyno = soldtoparty.Substring(lpartyC)
        ' Apostrophes in the entered mno are doubled, and val(mno) sorts the numbers numerically
        ' rather than as text.
        strsql = "select moneydetail.* from moneydetail where ( mno='" & lcombo6.ToString().Trim().Replace("'", "''") & "' and (pcode =" & lpartyno.ToString().Trim() & ")) order by val(mno)"
        rs = db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Text50.Text = String.Format(rs("mdate").Value, "dd/MM/yyyy")
            Text49.Text = String.Format(rs("cramount").Value, "########0.00")
            Text39.Text = String.Format(rs("paid").Value, "########0.00")
            ' The balance is credit minus paid. For cramount 1500 and paid 400, Text38 shows 1100,
            ' and Text36 starts with the same value.
            Text38.Text = String.Format((rs("cramount").Value - rs("paid").Value), "########0.00")
            Text36.Text = String.Format(CStr(Val(Text38.Text)), "########0.00")
        Else
            MsgBox("Payment Not Found")
        End If
        rs = Nothing : lpartyno = Nothing : lpartyC = Nothing : soldtoparty = Nothing : lcombo6 = Nothing
    End Sub

    Private Sub Combo6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.Enter
        On Error Resume Next
        Call DropCombo(Combo6, 0)
    End Sub

    Private Sub Combo6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Combo6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo6.KeyUp
        On Error Resume Next
        ' Ctrl+A moves focus to List14 and selects its first entry.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            Call List14.Focus()
            List14.SetSelected(0, True)
        End If
        ' Shift+Escape leaves the panel: focus goes to Command2, Frame8 is hidden and the four
        ' frames become usable again.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Call Command2.Focus()
            Frame8.Visible = False
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
        End If
    End Sub

    Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Combo7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.Enter
        On Error Resume Next
        ' Refills the district list on every entry and opens the list. If the box is empty, the
        ' first district is picked.
        Call Binddistrictname(Me, False)
        Combo7.DroppedDown = True
        If Combo7.Text.Trim() = "" Then
            Combo7.SelectedIndex = 0
        Else
            Combo7.Text = Combo7.SelectedItem.ToString()
        End If
    End Sub

    Private Sub Combo7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo7.KeyPress
        On Error Resume Next
        With Combo7
            Dim Character As Short = Asc(eventArgs.KeyChar)
            ' Enter (code 13) moves focus to Combo25 before KeyF also handles the key.
            If Character = 13 Then
                Combo25.Focus()
            End If
            KeyF(eventArgs)
        End With
    End Sub


    Private Sub Combo8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo8.Enter
        On Error Resume Next
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim j, Ngodown, lg As Integer
        Dim strsql, strsql1 As String

        ' Saves the current width in twips in Tag before widening to 1300 twips. Combo8_Leave
        ' reads Tag to restore the width, so this order must be kept.
        Combo8.Tag = VB6.PixelsToTwipsX(Combo8.Width)
        Combo8.Width = VB6.TwipsToPixelsX(1300)
        Combo8.BringToFront()

        j = 0 : strsql = ""
        strsql = "select count(godownname) as p1 from godown"
        rs = db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' The godown list is reloaded only when the number of rows in the godown table differs
        ' from the number of items already in the combo. Otherwise it jumps to l1.
        Ngodown = Val(rs("p1").Value.ToString())

        If Combo8.Items.Count() = Ngodown Then
            GoTo l1
        End If
        Combo8.Items.Clear()
        strsql1 = ""
        strsql1 = "select godown.godownname from godown"
        rs = db.OpenRecordset(strsql1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        While rs.EOF = False
            Combo8.Items.Add(rs("godownname").Value)
            rs.MoveNext()
        End While

' A pending godown name is chosen only if an item matches it without regard to case. It is then
' cleared at the end of the handler, so it applies to one entry only.
l1:     If NewGodownNameFromMasterCalling <> "" Then
            lg = Combo8.Items.Count() - 1
            For j = 0 To lg
                If UCase(VB6.GetItemString(Combo8, j)) = UCase(NewGodownNameFromMasterCalling) Then
                    Combo8.Text = NewGodownNameFromMasterCalling
                    Call TextSelect(Combo8)
                    Combo8.DroppedDown = True
                    Exit For
                End If
            Next
        Else
            Combo8.DroppedDown = True
        End If

        ' An empty box defaults to the first godown.
        If Combo8.Text.Trim() = "" Then
            Combo8.SelectedIndex = 0
        Else
            Combo8.Text = Combo8.SelectedItem
        End If

        NewGodownNameFromMasterCalling = ""
        rs = Nothing : j = Nothing : Ngodown = Nothing : strsql = Nothing : strsql1 = Nothing
    End Sub

    Private Sub Combo8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo8.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Combo8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo8.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Combo8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo8.Leave
        On Error Resume Next
        Combo8.Width = VB6.TwipsToPixelsX(CSng(Combo8.Tag))
        Combo8.SendToBack()
    End Sub

    Private Sub Combo8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo8.Validating
        On Error Resume Next
        Dim Cancel As Boolean

        ' GodownValidTrue returning True means the name is invalid. Setting eventArgs.Cancel keeps
        ' focus in Combo8 until a valid name is given.
        Cancel = GodownValidTrue(Combo8)
        If Cancel Then
            MsgBox("Invalid Godown Name")
            eventArgs.Cancel = True
        End If
        Cancel = False
    End Sub

    Private Sub Combo9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.Enter
        On Error Resume Next
        Call DropCombo(Combo9, 0)
    End Sub

    Private Sub Combo9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo9.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Adds the product line being entered to the grid. In Accept mode it first rejects a product
    ''' already given for the same date. When the negativebilling setting is False, it checks stock.
    ''' After all validation passes, it updates the totals and clears the entry fields.
    ''' </summary>
    Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim batchselected As String = String.Empty
        Dim lc, lc1 As Integer
        Dim strsql, pcode As String, i, j As Double
        Dim rs1, rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sql1 As String, batchval As String, refcom, query As Double
        Dim prdNo As Integer, strsql1 As String, rt As Integer
        Dim batch, prdid As String, checkfree As Double

        Dim totalbillamt As Double
        rt = 0

        If Command2.Text = "&Accept" Then
            If dmLockSameProductSelectionForSameDate(Me) = 1 Then
                MsgBox("Please Select Other Product." & vbCrLf & TextPrd.Text & " Already Given To Selected Mgt.Personal.")
                Call TextPrd.Focus()
                Exit Sub
            End If
        End If

        checkfree = 0
        refcom = rt
        rt = 0
        ' Stock checks run only when negative billing is switched off in Mytable328.
        If Mytable328.Fields("negativebilling").Value = False Then

            prdid = TextPrd.Text
            'CHECK IF PRODUCT NAME DOESN'T EXIST THEN DATA MUST BE ENTERED
            If prdid = "" Then
                Exit Sub
            End If
            prdNo = CInt(Text80.Text)
            batch = Text13.Text.Trim
            ' The quantity being billed is the sum of Text23, Text19 and Text45. This sum is
            ' compared with the stock in the two checks below.
            totalbillamt = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)
            sql1 = "select stock.* from stock where (pno1=" & prdNo.ToString().Trim() & " and batchno='" & batch.Replace("'", "''") & "')"
            rs1 = db.OpenRecordset(sql1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' For menu 202, quantities already saved in sampledetail for this invoice and batch
            ' are added to the stock. For example, a stock of 10 with 4 already saved on the
            ' invoice gives 14 available.
            If Menu305 = 202 Then 'Sample Bill
                ' batchval is a string built from Val, so an invoice text of "0012" becomes "12"
                ' before it is put into the query.
                batchval = Val(Text5.Text)
                strsql1 = "select sum(quantity+freequantity+repqty) as qas1 from sampledetail where ((pno1=" & prdNo.ToString().Trim() & " and batchno='" & batch.Replace("'", "''") & "') and invno='" & batchval.Trim() & "')"

                rs2 = db.OpenRecordset(strsql1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If (IsDBNull(rs2.Fields("qas1").Value) = False) Then
                    refcom = rs2.Fields("qas1").Value
                End If
            Else
                refcom = 0
            End If

            ' Available quantity is the stock row's quantity plus the amount added back above.
            query = rs1.Fields("quantity").Value + refcom

            query = Val(String.Format(query, "########0.00"))
            If query < totalbillamt Then
                MsgBox("Negative Billing !!!!!")
                ' When available stock is short, it is written into Text23. A whole number is
                ' shown without decimals, and anything else with one decimal.
                If (Int(query) = query) Then
                    Text23.Text = query.ToString()
                Else
                    Text23.Text = String.Format(query, "########0.0")
                End If

                Text23.Focus()
                Exit Sub
            End If

            ' Scans grid rows from 1 up to Rows-2, because j < Rows-1. For Rows = 5, rows 1 to 3
            ' are read. Rows with the same product number and batch add their listed quantities to
            ' checkfree.
            i = MSHFlexList.Rows - 1
            j = 1
            checkfree = 0
            While j < i
                MSHFlexList.Row = j
                pcode = MSHFlexList.get_TextMatrix(j, 0)
                lc = pcode.LastIndexOf(" ") + 1
                lc1 = pcode.Substring(lc)
                batchselected = MSHFlexList.get_TextMatrix(j, 2)
                If prdNo = lc1 And batch = batchselected Then
                    checkfree = checkfree + Val(MSHFlexList.get_TextMatrix(j, 2)) + Val(MSHFlexList.get_TextMatrix(j, 5)) + Val(MSHFlexList.get_TextMatrix(j, 6))
                End If
                j = j + 1
            End While

            ' Second check, which counts lines already in the grid. With 20 available and 12
            ' already listed, billing more than 8 fails and Text23 is set to 8.
            If (query < totalbillamt + checkfree) Then
                MsgBox("Negative Billing")
                Text23.Text = query - checkfree
                Text23.Focus()
                Exit Sub
            End If
        End If

        ' The taxplan1 index must be set before the Seek below, so that the tax plan name is
        ' matched against it.
        Mytable70.Index = "taxplan1"
        If TextPrd.Text = "" Or Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) <= 0 Then
            MsgBox("Product Column Or Quantity Column Can not be Zero")
            Call Text23.Focus()
            Exit Sub
        ElseIf Text13.Text = "" Then
            MsgBox("Please Enter The Batch No.")
            Call Text13.Focus()
            Exit Sub
        Else
            ''check the valid tax plan entered.
            If Combo10.Text.Trim.Length > 0 Then
                Mytable70.Seek("=", Combo10.Text.Trim())
                If Mytable70.NoMatch Then
                    MsgBox("Please Enter The Valid Tax Plan")
                    Call Combo10.Focus()
                    Exit Sub
                End If
            ElseIf Combo10.Text.Trim.Length = 0 Then
                MsgBox("Please Select The Tax Plan")
                Call Combo10.Focus()
                Exit Sub
            End If

            ' A scheme in Text42 and a free quantity in Text19 cannot both be entered on one line.
            If Text42.Text.Trim.Length > 0 And Val(Text19.Text) > 0 Then
                MsgBox("Please Check Scheme & Free is Simultaneously !!!")
                Call Text19.Focus()
                Exit Sub
            ElseIf Mytable328.Fields("godown").Value = True Then
                If Combo8.Text.Trim.Length = 0 Then
                    MsgBox("Please Select The Godown")
                    Call Combo8.Focus()
                    Exit Sub
                End If
            End If

            ' Runs before the running totals, which add Text9, Text35 and Text33 into Text12,
            ' Text40 and Text4, and increase the item count in Text20 by one.
            SampleCalTotal(Me)
            Text20.Text = (Val(Text20.Text) + 1).ToString() 'Increment the item ctr.
            Text12.Text = Format(Val(Text12.Text) + Val(Text9.Text), "########0.00")
            Text40.Text = Format(Val(Text40.Text) + Val(Text35.Text), "########0.00")
            Text4.Text = Format(Val(Text4.Text) + Val(Text33.Text), "########0.00")

            'Add the data in the List
            dmAddSampleDetailInList(Me)
            ' Entry fields are cleared only after dmAddSampleDetailInList has taken the line from
            ' the form.
            TextBox1.Text = "" : TextBox2.Text = ""
            Text13.Text = "" : Text23.Text = "" : Text8.Text = "" : Text9.Text = ""
            Text19.Text = ""
            Text21.Mask = ""
            Text21.Text = ""
            ' The date mask follows UseDateInDMY: day/month/year when it is True, otherwise
            ' month/year.
            If UseDateInDMY = True Then
                Text21.Mask = "##/##/####"
            Else
                Text21.Mask = "##/####" : End If
            Text45.Text = "" : Text32.Text = less.ToString.Trim()
            Text33.Text = "" : Text35.Text = "" : Text41.Text = ""
            Text42.Text = ""
            Text43.Text = "" : Combo10.Text = ""
            Combo8.Text = "" : Text32.Text = ""
            Text51.Text = "" : Textprddetail.Text = "" : TextPrd.Text = "" : Text80.Text = ""
            Check3.CheckState = System.Windows.Forms.CheckState.Unchecked

            ' A txtListSta value of 1 sends focus back to the grid instead of the product box.
            If Val(txtListSta.Text) = 1 Then ''from view details
                MSHFlexList.Focus()
            Else
                Call TextPrd.Focus()
            End If

            'add for one time click increment
            If Label44.Text.Length > 0 Then
                ' When Label44 has text, a stock query is run for it and the item count in Text20
                ' is increased once more.
                prdid = Label44.Text
                'CHECK IF PRODUCT NAME DOESN'T EXIST THEN DATA MUST BE ENTERED
                If prdid = "" Then
                    Exit Sub
                End If
                prdNo = prdid.Substring(lc)
                strsql = "select stock.* from stock where (pno1=" & prdNo.ToString().Trim() & " and quantity>0)"
                rs1 = db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                Text20.Text = (Val(Text20.Text) + 1).ToString() 'Increment the item ctr.
            End If

            ' Local variables are reset before the handler ends.
            rs1 = Nothing : lc = Nothing : lc1 = Nothing : strsql = Nothing : pcode = Nothing : i = Nothing : j = Nothing
            rs2 = Nothing : batchval = Nothing : refcom = Nothing : query = Nothing : prdNo = Nothing : strsql1 = Nothing
            rt = Nothing : batch = Nothing : prdid = Nothing : checkfree = Nothing : totalbillamt = Nothing : batchselected = Nothing : sql1 = Nothing
        End If
    End Sub

    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        ' Opens party entry as a child of this form, with Combo2 as the control to receive the new
        ' party. Form16's party box is then set to the management party.
        Call ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = Combo2
        MDIForm1.mnupartyent.PerformClick()
        Form16.Combo2.Text = "MANAGEMENT(PERSONAL) 30"
    End Sub

    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        ' Opens the tax plan master set to "SALE", with Combo10 as the control it fills.
        NewTaxNameCre = 1
        Dim ocx As Object = New Form19
        ocx.Combo4.Text = "SALE"
        Call SK_G_Mod_Globalfunction.SK_MasterForm(Combo10, ocx, 1)
    End Sub
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        On Error Resume Next
        ' Passes the connection and settings record to the conversion library before opening its
        ' godown master for Combo8.
        Dim ocx As New PmsConversionNet4.Main
        ocx.G_conJK = G_Con
        ocx.Mytable328JK = Mytable328

        Dim ocx1 As New PmsConversionNet4.pmsgodownmaster
        Call SK_G_Mod_Globalfunction.SK_MasterForm(Combo8, ocx1, 1)

        ocx = Nothing
    End Sub

    Private Sub Command19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Click
        On Error Resume Next
        ' Opens product entry through the main menu, with TextPrd as the control to receive the
        ' product.
        ProductCre = 1
        globalPrdCtr = TextPrd
        MDIForm1.mnuprdent.PerformClick()
    End Sub


End Class
