' Handles the party box on the sale entry form. Entering it starts a background party refresh,
' puts back tab stops, applies a party just created from the master and may load the party list.
' Function keys pull the party's orders, quotations and packing challans into the item grid and,
' where enabled, fill the document fields. Ctrl+W shows the current balance against the credit
' limit. Escape checks the party's licences and then moves focus to product entry or the pending
' list.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Threading
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports DateFormatDll

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form


    Private Sub TextParty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextParty.Enter
        ' Any failing statement is skipped and the rest of the handler still runs, so one bad
        ' control or lookup does not stop the later setup steps.
        On Error GoTo L0

        pnlLoading.Visible = False
        asLockSale_Reg(Me)
        Dim strField1 As New VB6.FixedLengthString(30)
        Dim strField2 As New VB6.FixedLengthString(20)

        ' start new biz party check latest
        If partyNewDetect Is Nothing OrElse Not partyNewDetect.IsAlive Then
            partyNewDetect = New System.Threading.Thread(AddressOf KbModCommonForAll.getNewPartyRow)
            partyNewDetect.IsBackground = True
            partyNewDetect.Start()
        Else
        End If
        ' end new biz party check latest

        TextParty.SelectAll()
        ' These controls may have had TabStop turned off elsewhere. Each is switched back on so
        ' Tab moves through the header fields again.
        If Not Combo17.TabStop Then
            Combo17.TabStop = True
        End If
        If Not Text5.TabStop Then
            Text5.TabStop = True
        End If
        If Not Text6.TabStop Then
            Text6.TabStop = True
        End If

        If Not txtTime.TabStop Then
            txtTime.TabStop = True
        End If

        If Not Command5.TabStop Then
            Command5.TabStop = True
        End If


        ' A party name passed back from the party master means a party was just created. The
        ' cached party tables are cleared and reloaded before the new name and code are applied,
        ' so the new row can be found.
        If NewPartyNameFromMasterCalling <> "" Then
            JK_PartyForm.Party.Clear()
            KbModCommonForAll.PartyTableAll.Clear()
            KbModCommonForAll.KbPartyThreadTsk(Nothing, "", 1, "", 0)
            TextParty.Text = NewPartyNameFromMasterCalling
            aschngparty(NewPartyCodeFromMasterCalling)
            NewPartyNameRplInOutFromMasterCalling = ""
        End If
        ' Cleared every time, so a name handed back from the master is applied only once.
        NewPartyNameFromMasterCalling = ""
        ' The list loads automatically only on the first entry with an empty box. AccessibleName
        ' "1" marks the load in progress and is cleared afterwards, the same marker the Enter key
        ' checks.
        If (PartyChBox = False) And (TextParty.Text = "") Then
            PartyChBox = True
            TextParty.AccessibleName = "1"
            asLoadPartyListForSale()
            asShowPartyDetail()
            TextParty.AccessibleName = ""
        End If
        ' Command18 follows Command2's enabled state.
        If (Command2.Enabled = True) Then
            Command18.Enabled = True
        Else
            Command18.Enabled = False
        End If
        Combo17.SelectionStart = 0
        ' With no party chosen, pending orders and challans for the bill date in Text6 are shown.
        ' This needs FLX1 to hold an element at index 1.
        If LTrim(RTrim(TextParty.Text)) = "" Then
            Dim obj As New pmsCommonNet4.clsSmallUtilities
            If (FLX1.Count > 1) Then
                obj.asShowPendingOrderAndChallan(0, Text6.Text, G_Con.ConnectionString, FLX1.Item(CShort(1)), "SALE")
            End If
        End If

        Exit Sub
L0:
        Resume Next
    End Sub


    Private Sub TextParty_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextParty.KeyDown
        ' Under Resume Next a failed CDate or CLng leaves the target variable at its previous
        ' value (0 for a new Date or Long) and the branch carries on with it.
        On Error Resume Next
        Dim Message As String

        Dim x As String, Pcode As Short, OrderType As Integer
        Dim mdate As Date, M As Long, C As Integer
        Dim P As Integer, i As Short

        If e.Control And e.KeyCode = System.Windows.Forms.Keys.E Then
            TempCtrl = TextParty
            PartyLedgerDistribution(Me)
        End If

        ' And is evaluated before Or, so F11 on its own also opens the age-out view, as does
        ' Ctrl+D.
        If e.Control And e.KeyCode = System.Windows.Forms.Keys.D Or e.KeyCode = System.Windows.Forms.Keys.F11 Then
            TempCtrl = TextParty
            AgeOutPartyForWhole(Me)
        End If

        ' F3 does nothing without party text. For a CREDIT bill it only reveals Command7.
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then
            Mytable3.Index = "party1"
            x = TextParty.Text
            If x = "" Then Exit Sub

            Pcode = Val(txtPcode.Text)
            OrderType = 0
            If LTrim(UCase(Combo9.Text)) = "CREDIT" Then
                Command7.Visible = True
            End If
        End If

        ' Alt+F9 loads the party's order lines into ListGrid and returns the order number into
        ' TextOrd. The bill type is passed as 1 for CASH and 2 for anything else.
        If (e.KeyCode = System.Windows.Forms.Keys.F9 And e.Alt) Then 'Header
            Mytable3.Index = "party1"

            x = TextParty.Text
            If x = "" Then Exit Sub

            M = Val(txtPcode.Text)
            ' The bill date goes through a dd/MM/yyyy string before it is stored as a Date.
            mdate = Format(CDate(Text6.Text), "dd/MM/yyyy")


            If UCase(LTrim(RTrim(Combo9.Text))) = "CASH" Then
                C = 1
            Else
                C = 2
            End If

            TextOrd.Text = Sk_GetPartyOrderDetail_100710_Grid(Me, M, mdate, C, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, "SALE", Combo18, 0, Combo25.Text, pmsFrmTaxDetail_SALE, dtMUnitSale)

        End If

        ' Shift+F9 loads registered-customer detail. Unlike the other keys it does not require
        ' party text.
        If e.KeyCode = System.Windows.Forms.Keys.F9 And e.Shift Then 'Detail
            mdate = Format(CDate(Text6.Text), "dd/MM/yyyy")
            If UCase(LTrim(RTrim(Combo9.Text))) = "CASH" Then
                C = 1
            Else
                C = 2
            End If
            M = Val(txtPcode.Text)
            Sk_GetRegCustDetail_300710(Me, Text5.Text, mdate, M, C, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, dtMUnitSale)
        End If


        ' The F10 quotation lookup and the F12 document filling only run when pmsIxvalinEnt is
        ' set.
        If pmsIxvalinEnt = True Then

            If e.KeyCode = System.Windows.Forms.Keys.F10 Then
                Mytable3.Index = "party1"

                x = TextParty.Text
                If x = "" Then Exit Sub

                M = Val(txtPcode.Text)
                mdate = Format(CDate(Text6.Text), "dd/MM/yyyy")
                If UCase(LTrim(RTrim(Combo9.Text))) = "CASH" Then
                    C = 1
                Else
                    C = 2
                End If
                txtQuotNo.Text = rkGetPartyQuotDetailForSale(Me, M, mdate, C, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, "SALE", Combo25.Text, Text44, pmsFrmTaxDetail_SALE, Nothing, Nothing)

                ' The quotation number is joined into the SQL with single quotes doubled. The LEFT
                ' JOINs keep quotation rows that have no linked order, and a NULL order number is
                ' read as 0.
                Dim dr As String = "select Quotation.privatemark,Quotation.dstring1,Quotation.dstring2,Quotation.rdpermit,Quotation.transport,Quotation.RmDate,Quotation.RmTime,Quotation.invno,Quotation.invno,format(Quotation.invdate,'dd/MM/yyyy') as invdate,orderin.sno,Format(orderin.date,'dd/MM/yyyy') as Orddate, " & _
                                     "orderin.refno AS MRONO,format(OrderIn.Validdate,'dd/MM/yyyy') as MRODATE,(OrderIndetail.quantity+OrderIndetail.Free) As Qty, (QuotationDetail.quantity+QuotationDetail.freequantity) as Qqty " & _
                                     "from (((Quotation INNER JOIN QuotationDetail ON Quotation.INVNO = QuotationDetail.INVNO) LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno))=ORDERIN.SNO)LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno) where Quotation.invno='" & Replace(txtQuotNo.Text, "'", "''") & "'"
                Dim ds As Microsoft.Office.Interop.Access.Dao.Recordset = Db.OpenRecordset(dr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' Only the first row of the result fills the document fields, even when the
                ' quotation has several detail lines. If nothing matches, the fields are left as
                ' they were.
                If ds.RecordCount > 0 Then
                    ds.MoveFirst()
                    pmsFrmDistributionObjectControls.Text26.Text = ds.Fields("invno").Value.ToString
                    pmsFrmDistributionObjectControls.Text30.Text = ds.Fields("invdate").Value.ToString
                    pmsFrmDistributionObjectControls.Text25.Text = Val(ds.Fields("Qqty").Value.ToString)
                    pmsFrmDistributionObjectControls.txtChallanNo.Text = ds.Fields("MRONO").Value.ToString
                    pmsFrmDistributionObjectControls.txtChallanDate.Text = ds.Fields("MRODATE").Value.ToString
                    pmsFrmDistributionObjectControls.txtBank.Text = Val(ds.Fields("Qty").Value.ToString)
                    pmsFrmDistributionObjectControls.txtOrderNo.Text = ds.Fields("sno").Value.ToString
                    pmsFrmDistributionObjectControls.txtOrderDate.Text = ds.Fields("orddate").Value.ToString
                    pmsFrmDistributionObjectControls.txtOrderBy.Text = Val(ds.Fields("qty").Value.ToString)
                    pmsFrmDistributionObjectControls.Text29.Text = ds.Fields("transport").Value.ToString
                    pmsFrmDistributionObjectControls.txtDstring1.Text = ds.Fields("dstring1").Value.ToString
                    pmsFrmDistributionObjectControls.txtDstring2.Text = ds.Fields("dstring2").Value.ToString
                    pmsFrmDistributionObjectControls.txtRDPermit.Text = ds.Fields("rdpermit").Value.ToString
                    pmsFrmDistributionObjectControls.txtPrivateMark.Text = ds.Fields("privatemark").Value.ToString
                End If
            End If

        End If
        If e.KeyCode = System.Windows.Forms.Keys.F12 Then
            Mytable3.Index = "party1"

            x = TextParty.Text
            If x = "" Then
            End If

            ' CLng fails on an empty or non-numeric code. Under Resume Next, M then stays 0.
            M = CLng(txtPcode.Text)
            mdate = Format(CDate(Text6.Text), "dd/MM/yyyy")
            If Combo9.Text.Trim.ToUpper = "CASH" Then
                C = 1
            Else
                C = 2
            End If
            Dim x1 As String
            If pmsIxvalinEnt = True Then

                ' The returned string is a packing challan reference. A blank result means nothing
                ' was picked, and the document info is then left untouched.
                x1 = P_GetPartyPackDetail_210511_Grid_Dorritec(Me, M, mdate, C, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, ConvGrid, Text5, "SALE", 0)

            Else
                x1 = P_GetPartyPackDetail_210511_Grid(Me, M, mdate, C, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, ConvGrid, Text5, "SALE", 0, Nothing)
            End If

            If pmsIxvalinEnt = True Then
                If x1.Trim <> "" Then
                    Call PmsFillDocumentInfoFromPackChallan(pmsFrmDistributionObjectControls, x1)
                End If
            End If
        End If

        If e.Control And e.KeyCode = System.Windows.Forms.Keys.L Then
            PartyCre = 1
        End If

        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(e)
        End If


        ' Ctrl+W reads the party code from the last space-separated word of the party text and
        ' shows that party's balance.
        If (e.Control = True) And (e.KeyCode = System.Windows.Forms.Keys.W) Then
            Label43.Visible = True
            Label42.Visible = True
            Message = TextParty.Text
            If Message = "" Then Exit Sub

            ' Scans backwards for the last space. For "RAM TRADERS 125" the space is at position
            ' 12, so i=12 and P=Val("125")=125. If there is no space, i ends at 0 and the whole
            ' text is parsed.
            For i = Len(Message) To 1 Step -1
                If Mid(Message, i, 1) = " " Then
                    Exit For
                End If
            Next

            P = Val(Mid(Message, (i + 1), Len(Message)))
            If P = 0 Then
                Call MsgBox("Sorry! Party Name is required.", MsgBoxStyle.Information, "Invalid Party Name")
                Exit Sub
            End If
            Dim MyDate As Date

            MyDate = Format(CDate(Text6.Text), "dd/MM/yyyy")

            ' The balance is requested for the day after the bill date, e.g. 15/03 becomes 16/03,
            ' by adding one to the OLE date value.
            Dim Balance As Double = ReturnBalance(P, System.DateTime.FromOADate(MyDate.ToOADate() + 1), 1, 1, Nothing, Nothing)
            ' A positive balance is shown as debit. Zero or negative is shown as credit with the
            ' sign removed, so -250.5 gives "250.50 Cr.".
            If Balance > 0 Then
                x = Format(Balance, "########0.00") & " Dr."
            ElseIf Balance <= 0 Then
                x = Format(Balance * -1, "########0.00") & " Cr."
            End If

            Label42.Text = "Cur.Bal:"
            Label43.Text = ""
            Dim Data1 As Microsoft.Office.Interop.Access.Dao.Recordset
            Data1 = Db.OpenRecordset("select party.creditlimit from party where pcode =" & P, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' The signed balance is compared with the party's creditlimit. A 5000 debit against a
            ' 3000 limit shows red with LIMIT EXCEED, while any credit balance stays cyan if the
            ' limit is not negative.
            If Balance > Data1.Fields("creditlimit").Value Then
                Label43.BackColor = System.Drawing.Color.Red
                Label43.Text = x & "  LIMIT EXCEED"
            Else
                Label43.BackColor = System.Drawing.Color.Cyan
                Label43.Text = x
            End If

            Data1.Close()


        End If
        If e.KeyCode = System.Windows.Forms.Keys.F7 Then

        End If
        ' Enter on an empty box loads the party list only if it is not already being loaded
        ' (AccessibleName ""). With text present, Enter acts as Tab.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            If TextParty.Text = "" Then
                If TextParty.AccessibleName = "" Then
                    TextParty.AccessibleName = "1"
                    asLoadPartyListForSale()
                    asShowPartyDetail()

                End If
            Else
                SendKeys.Send("{tab}")
            End If
        End If

        If (e.Alt = True) And (e.KeyCode = System.Windows.Forms.Keys.C) Then

        End If

        ' Insert triggers the first button of the Command22 array.
        If e.KeyCode = System.Windows.Forms.Keys.Insert Then
            Command22.Item(0).PerformClick()
        End If
    End Sub


    Private Sub TextParty_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextParty.KeyPress
        On Error Resume Next
        ' The key is first passed through the special-character filter. Lower-case a–z (97–122) is
        ' then shifted down by 32 so party names are always typed in upper case.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(KeyAscii))

        Dim a1 As Double
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        Dim INVALID As Short
        Dim ii As Short
        Dim Rs As ADODB.Recordset
        Dim Rw As DataRow()
        ' SalePartyFocusOnLoad is reset on every key press.
        SalePartyFocusOnLoad = 0
        Rs = New ADODB.Recordset
        ' Code 27 is Escape, which confirms the party and leaves the box.
        If Asc(e.KeyChar) = 27 Then

            a1 = Val(txtPcode.Text)
            ' A result of 1 only warns. A result of 2 blocks the move and returns focus to the
            ' party box. The food licence check below follows the same rule.
            INVALID = asValidateDLNo(Val(a1), Text6.Text)
            Select Case INVALID
                Case 1
                    MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                Case 2
                    MsgBox("Can not proceed with selected party!" & Chr(13) & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                    TextParty.Focus()
                    Exit Sub
            End Select

            INVALID = dmValidateFoodLicNo(Val(a1), Text6.Text)
            Select Case INVALID
                Case 1
                    MsgBox(partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & partyFoodLicName)
                Case 2
                    MsgBox("Can not proceed with selected party!" & Chr(13) & partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & partyFoodLicName)
                    TextParty.Focus()
                    Exit Sub
            End Select

            ' A set qw flag absorbs one Escape. It is cleared, and focus does not move this time.
            If qw = True Then
                qw = False
                Exit Sub
            End If
            ' When Command2 reads "&Accept", focus goes to product entry. Otherwise it goes to the
            ' pending grid ListGrid.
            If Command2.Text = "&Accept" Then
                TextPrd.Focus()
            Else
                ListGrid.BringToFront()
                ListGrid.Focus()
                Rw = KbModCommonForAll.GetParameter2DataTable("fieldname1='PRODF9FOCUS'", False, 0, False)
                ii = Rw.Length

                Dim nPdingselRow As Short = 0
                If ii > 0 Then
                    ' A PRODF9FOCUS value of 0 selects the first row, and any other value selects
                    ' the last row. When no parameter row exists, row 0 is used.
                    If Rw(0).Item("fieldvalue1") = 0 Then
                        nPdingselRow = 0
                    Else
                        nPdingselRow = ListGrid.Rows - 1
                    End If
                End If

                ListGrid.BringToFront()
                ListGrid.Row = nPdingselRow
                ListGrid.TopRow = nPdingselRow
                ListGrid.Focus()
            End If
            ' Lets the grid finish repainting and taking focus before the handler returns.
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Label42 and Label43 show the Ctrl+W balance. Label43 turns red when the credit limit is
    ''' exceeded.
    ''' </summary>
    Public WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Receives the quotation number picked with F10, which is then used to load that quotation's
    ''' document details.
    ''' </summary>
    Public WithEvents txtQuotNo As System.Windows.Forms.TextBox
End Class
