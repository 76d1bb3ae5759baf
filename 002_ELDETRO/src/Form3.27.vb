' Resolves the text typed into the party box of a sale form to a party record, then checks and
' applies it. Validating finds the party code, first through a reference code when that option is
' on and otherwise from the number after the last space. It seeks that code in pms.Mytable3,
' offers to create a party when none matches, and in accept mode rewrites the box as name, city
' and code. Leave works from the code in txtPcode: it picks the salesperson, warns when the bill
' series invoice type clashes with the party's tax number, and refreshes caption, lock and pending
' orders before the DL number check. Both handlers continue past any failing statement through
' Resume Next.
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility

Partial Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the matched party's pcode in TextParty_Validating, alongside txtPcode.
    ''' </summary>
    Public WithEvents Text99 As System.Windows.Forms.TextBox

    Private Sub TextParty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextParty.Leave
        Dim pDate As Date
        Dim MyStr As String
        Dim pError As Integer
        ' The handler only does Resume Next, so a failing statement is skipped and the method
        ' carries on with whatever values it has.
        On Error GoTo err_Renamed
        If TextParty.Text.Trim = "" Then Exit Sub

        ' A purely numeric entry such as "125" leaves at once, while "RAM TRADERS DELHI 125" goes
        ' on to the checks below.
        If IsNumeric(TextParty.Text) Then
            Exit Sub
        End If

        ' pDate keeps its default value when Text6 holds no valid date.
        If IsDate(Text6.Text) Then
            pDate = CDate(Format(CDate(Text6.Text), "dd/MM/yyyy"))
        End If
        Dim bstno As Integer
        ' Val gives 0 for text with no leading digits, and bstno 0 skips the whole salesperson and
        ' tax block.
        bstno = CInt(Val(txtPcode.Text))

        If bstno <> 0 And TextParty.Text.Trim <> "" Then

            Dim pPartyCode As Integer
            pPartyCode = CInt(Val(bstno))
            MyStr = pms.SK_ReturnOutMessage(pDate, pPartyCode, 1)

            ' "&Accept" on Command2 marks a new entry, and only then can a PartyLock result of 1
            ' send focus back and stop.
            If Command2.Text = "&Accept" Then
                If pms.PartyLock(Me) = 1 Then
                    TextParty.Focus()
                    Exit Sub
                End If
            End If

            Dim commBstNo As Long
            commBstNo = txtPcode.Text
            If Command2.Text = "&Accept" Then
                ' When salesperson display is on and pms.MsrExists is 0, the party whose msrno
                ' equals this code is looked up and its pcode is selected in Combo18.
                If pms.Mytable328.Fields("salespersonshow").Value = True Then
                    If pms.MsrExists = 0 Then

                        Dim dt As New DataTable
                        dt = pmsReturnDataFromDatatable(KbModCommonForAll.PartyTableAll, "msrno=" & bstno.ToString.Trim, "")
                        If dt.Rows.Count > 0 Then

                            Dim dt1 As DataTable = pmsReturnDataFromDatatable(KbModCommonForAll.PartyTableAll, "pcode=" & dt.Rows(0)("pcode"), "")
                            If dt1.Rows.Count > 0 Then
                                Combo18.SelectedValue = dt1.Rows(0)("pcode").ToString()
                            End If

                        End If

                    Else
                        Combo18.DisplayMember = "REC"
                        Combo18.ValueMember = "pcode"
                    End If
                End If
            End If
            ' Tax series checks are skipped for prodid 3 and when retail tax conversion is set.
            If pms.Mytable1000.Fields("prodid").Value <> 3 Then

                If pms.Mytable328.Fields("PartyTaxRetailConv").Value = False Then ' check convert tax in retail condition

                    If Combo17.Visible = True Then
                        Dim RecCount As Integer

                        RecCount = pms.Mytable341.RecordCount
                        Dim str1 As String
                        ' The bill series named in Combo17 is looked up only when more than one
                        ' series record exists.
                        If RecCount > 1 Then
                            pms.Mytable341.Index = "BillSeries1"
                            str1 = LTrim(RTrim(Combo17.Text))
                            pms.Mytable341.Seek("=", str1)
                            If pms.Mytable341.NoMatch = False Then
                                Dim stin As Integer
                                stin = pms.Mytable341.Fields("InvoiceType").Value
                                ' InvoiceType 1 expects the party to have a bstno value and 2
                                ' expects it blank, but the warnings show only while GST is
                                ' inactive, so IIf always yields "TIN VAT No" here.
                                If stin = 1 Then
                                    pms.Mytable3.Seek("=", bstno)
                                    If pms.Mytable3.NoMatch = False Then
                                        If pms.Mytable3.Fields("bstno").Value.ToString.Trim = "" Then
                                            If pmsGSTActive = False Then
                                                MsgBox("Please Check. Customer/Party " & IIf(pmsGSTActive = False, "TIN VAT No", "GSTIN") & " Not Found !!!!")
                                            End If
                                        End If
                                    End If
                                ElseIf stin = 2 Then
                                    pms.Mytable3.Seek("=", bstno)
                                    If pms.Mytable3.NoMatch = False Then
                                        If pms.Mytable3.Fields("bstno").Value.ToString.Trim <> "" Then
                                            If pmsGSTActive = False Then
                                                MsgBox("Please Check. Customer/Party Series Having " & IIf(pmsGSTActive = False, "TIN VAT No", "GSTIN") & "!!!!")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                End If
            End If

        End If

        ' These steps run for any non-empty, non-numeric entry, even when bstno was 0.
        dmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "Sale Entry", "Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)
        asLockSale_Reg(Me)
        dmAlertAboutBillSeriesTypeIsTaxButWantToCreateBillofSupply()
        PartysPendingOrdersF9()

        txtDiscCommon(16).Text = ""

        ' bstno is taken again from the party text; if the conversion fails, Resume Next keeps the
        ' value read from txtPcode.
        bstno = CInt(DateFormatDll.Cutting1(Me.TextParty.Text)) 'Cutting

        Dim str11 As String = String.Empty
        str11 = "1. " & Format(Now, "hh:mm:ss")

        pError = asValidateDLNo(Val(bstno), Text6.Text)

        ' pError 1 only informs, 2 blocks and returns focus to the party box, and any other value
        ' lets the entry stand.
        Select Case pError

            Case 1
                MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")

            Case 2

                MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                TextParty.Focus()
                Exit Sub

        End Select
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

    Private Sub TextParty_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TextParty.MouseDown
        ' Integer division maps MouseButtons to VB6 numbers, for example Right (&H200000) \
        ' &H100000 = 2, and the modifier keys to Shift values the same way.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        On Error Resume Next
        If Button = 2 Then

        End If
    End Sub

    Private Sub TextParty_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextParty.Validating
        On Error GoTo ErrHandler

        ' While the form is closing, validation never blocks.
        If isFormClosing Then
            e.Cancel = False
            Return
        End If

        Dim stParty As String
        Dim MEmPrdNo As Integer
        Dim rsTmp As Recordset
        Dim strString As String = ""
        Dim dt As DataRow()
        ' With USEPARTYREFCODE set to 1, the text is first matched against party.prefby, and
        ' doubled apostrophes keep the SQL literal intact.
        dt = GetParameter2DataTable("fieldname1='USEPARTYREFCODE'", False, 0, False)
        Dim blnFdFound As Boolean = False
        Dim i As Short
        i = dt.Length
        If i > 0 Then
            If dt(0)("fieldvalue1") = 1 Then
                rsTmp = pms.Db.OpenRecordset("Select pcode from party where prefby='" & Replace(LTrim(RTrim(TextParty.Text)), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                i = rsTmp.RecordCount
                If i > 0 Then
                    MEmPrdNo = rsTmp.Fields("pcode").Value
                    pms.Mytable3.Seek("=", MEmPrdNo)

                    rsTmp.Close()
                End If
            End If
        End If
        ' rsTmp may already have been closed above, and an error from closing it twice is absorbed
        ' by the handler.
        If Not (rsTmp Is Nothing) Then
            rsTmp.Close()
        End If

        Dim dblMemberID As New VB6.FixedLengthString(30)
        Dim str_PhoneNo As New VB6.FixedLengthString(20)
        pms.Mytable3.Index = "party1"

        stParty = TextParty.Text.Trim()
        If stParty = "" Then Exit Sub
        Dim MTotalLen As Integer
        MTotalLen = Len(stParty)
        Dim k As Integer
        ' k ends on the last space, or 0 when there is none; for "RAM TRADERS 125" k = 12 and Mid
        ' from 13 yields 125.
        For k = MTotalLen To 1 Step -1
            If Mid(stParty, k, 1) = " " Then Exit For
        Next
        ' A pcode found through prefby takes priority over the trailing number.
        If Val(MEmPrdNo) = 0 Then
            MEmPrdNo = CInt(Val(Mid(stParty, k + 1, Len(stParty))))
        End If

        pms.Mytable3.Seek("=", MEmPrdNo)
        ' When no party matches, dmCreateNewParty is offered: "NEW" in item 0 leaves without
        ' cancelling, a returned list fills code, name and state code, and Nothing cancels focus
        ' change.
        If pms.Mytable3.NoMatch = True Then

            Dim sss As List(Of String) = dmCreateNewParty(TextParty.Text.Trim, 1)

            If sss IsNot Nothing Then
                If sss(0) = "NEW" Then
                    Exit Sub
                End If
                TextParty.Text = sss(1) & "    " & sss(0)
                TextParty.AccessibleDescription = sss(0)
                txtPcode.Text = sss(0)
                txtCommon(4).Text = sss(2)
                ' The state code just placed in txtCommon(4) is checked against StateMaster to
                ' fill the paired field.
                Call SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "statename", "StateMaster", pms.G_Con, "")
            Else
                e.Cancel = True
            End If
        Else

            Dim acctType As Short
            Dim OnlyEntry As Short

get_party:

            acctType = pms.Mytable3.Fields("accounttype").Value

            'Retailer
            strString = ""

            ' When SALEALLOWONLYPARTYENTRY is missing or 0, only accounttype 1 is accepted.
            dt = GetParameter2DataTable("fieldname1='SALEALLOWONLYPARTYENTRY'", False, 0, False)
            OnlyEntry = dt.Length
            If OnlyEntry > 0 Then
                OnlyEntry = 0
                OnlyEntry = dt(0)("fieldvalue1")
            End If
            If OnlyEntry = 0 Then
                If acctType <> 1 Then
                    MsgBox("Invalid Party Code!")
                    e.Cancel = True
                    Exit Sub
                End If

            End If
            Dim strOption As String
            strOption = ""
            dblMemberID.Value = pms.Mytable3.Fields("Pname").Value
            TextParty.Tag = pms.Mytable3.Fields("pcode").Value

            ' The displayed option is built as name, city and pcode, so the pcode stays the last
            ' space-separated token for later parsing.
            strOption = dblMemberID.Value & " "

            If Not IsDBNull(pms.Mytable3.Fields("city").Value) Then
                str_PhoneNo.Value = pms.Mytable3.Fields("city").Value
            Else
                str_PhoneNo.Value = ""
            End If

            strOption = strOption & str_PhoneNo.Value

            strOption = strOption & " " & pms.Mytable3.Fields("pcode").Value.ToString.Trim

            ' The box is rewritten only in accept mode, and "VDT" in txtDiscCommon(16) is the
            ' marker that Leave clears.
            If UCase(Command2.Text) = "&ACCEPT" Then
                txtDiscCommon(16).Text = "VDT"
                TextParty.Text = strOption
            End If

            ' An empty box sends control back to re-read the same record.
            If TextParty.Text = "" Then
                GoTo get_party
            End If
            Text99.Text = pms.Mytable3.Fields("pcode").Value
            txtPcode.Text = pms.Mytable3.Fields("pcode").Value
            Me.TextParty.AccessibleDescription = pms.Mytable3.Fields("pcode").Value.ToString
        End If

        ' The DL check runs only on descriptive text, and a failure keeps focus in the party box.
        If Not IsNumeric(TextParty.Text) Then
            If asCheckDLNOForSale() = False Then
                TextParty.Focus()
                e.Cancel = True
            End If
        End If

        Exit Sub
ErrHandler:
        Resume Next
    End Sub
End Class
