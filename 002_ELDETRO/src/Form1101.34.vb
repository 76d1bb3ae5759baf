' Drives the transfer-out entry form through key, focus and click handlers. Choosing a state for
' the party writes it back to the Party table and labels the supply as intra- or inter-state and
' registered or unregistered, by comparing the state code with Mytable1000's. The GSTIN dialog
' pmsFrmTransferoutObjectControls is filled from the same comparison and opened depending on
' registration and invoice value. The rate box is unlocked by double-click and saved to PARAMETER2
' on Enter, and leaving the series combo assigns the next invoice number for that series.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    'Purpose: To Modify Taxable Transfer Out.

    Public WithEvents Frame6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Read-only rate box. A double-click unlocks it for permitted users, Enter saves it to
    ''' PARAMETER2, and Escape or leaving locks it again.
    ''' </summary>
    Public WithEvents txttoutrate1 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Pinned to the left edge by the SizeChanged handler when seriesExistTout is 0.
    ''' </summary>
    Public WithEvents pnlInvno As System.Windows.Forms.Panel

    ''' <summary>
    ''' Handles every box in the txtCommon array by index. Enter in box 0 moves on through KeyF. Box
    ''' 4 takes the state name: input is uppercased, and Enter validates it against StateMaster and
    ''' updates the party's state.
    ''' </summary>
    Private Sub txtCommon_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCommon.KeyPress
        ' Under Resume Next a failed lookup, query or update is skipped silently, and the
        ' following statements still run.
        On Error Resume Next
        Dim index As Integer = txtCommon.GetIndex(eventSender)
        Dim c_Ltype As String = String.Empty
        If index = 0 Then
            If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then KeyF(eventArgs)
        End If


        If index = 4 Then
            ' Letters a–z (97–122) become uppercase by subtracting 32. For example, 'k' (107)
            ' becomes 'K' (75).
            If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
                eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
            End If
        End If

        If index = 4 Then
            If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
                ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the box is
                ' blank. A blank or unknown state opens the pick list, and a valid one just moves
                ' on through KeyF.
                If txtCommon(4).Text.Trim = "" Or SK_Strvalidate(txtCommon(4), txtCommon(5), "StateCode", "StateName", "StateMaster", G_Con) = False Then
                    c_Ltype = "select Distinct Statename from  StateMaster order by statename"
                    Call Sk_Selectionwindow(txtCommon(4), c_Ltype, "LIST OF STATE", G_Con, Combo9, 0)
                    ' Validates again after the pick list closes, so txtCommon(5) receives the
                    ' code for the chosen name. The update only runs if that code was found.
                    Call SK_Strvalidate(txtCommon(4), txtCommon(5), "StateCode", "statename", "StateMaster", G_Con)
                    If txtCommon(5).Text <> "" Then

                        ' The party code is concatenated from Val(Text99.Text), while the two ?
                        ' placeholders are filled by position. The appends below must therefore
                        ' stay in order: state code first, then state name.
                        c_Ltype = "Update Party Set Statecode=? , [state]=? where pcode=" & Val(Text99.Text) & ""
                        Dim cmdState As New ADODB.Command
                        cmdState.ActiveConnection = G_Con
                        cmdState.CommandText = c_Ltype
                        cmdState.Parameters.Append(cmdState.CreateParameter("Statecode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon(5).Text.Trim))
                        cmdState.Parameters.Append(cmdState.CreateParameter("State", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon(4).Text.Trim))
                        cmdState.Execute()

                        ' The state code is compared with the one held in Mytable1000's current
                        ' record. A match gives "Intra-State Supply", otherwise "Inter-State". A
                        ' non-empty Label65 picks the "Registered" wording for the second label.
                        If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
                            Label3(27).Text = "Intra-State Supply"
                            If Label65.Text <> "" Then
                                Label3(13).Text = "Registered State Supply"
                            Else
                                Label3(13).Text = "Un-Registered State Supply"
                            End If
                        Else
                            Label3(27).Text = "Inter-State Supply"
                            If Label65.Text <> "" Then
                                Label3(13).Text = "Registered Inter-State Supply"
                            Else
                                Label3(13).Text = "Un-Registered Inter-State Supply"
                            End If
                        End If
                    End If
                Else
                    KeyF(eventArgs)
                End If

            End If
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        index = Nothing
        c_Ltype = Nothing
    End Sub

    ''' <summary>
    ''' Box 0 is repainted white whenever any txtCommon box loses focus. Only leaving box 0
    ''' recalculates the list grid item.
    ''' </summary>
    Private Sub txtCommon_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCommon.Leave
        On Error Resume Next
        Dim index As Integer = txtCommon.GetIndex(eventSender)
        txtCommon(0).BackColor = System.Drawing.Color.White

        If index = 0 Then
            Call asCalculateListGridItemForTout(Me)
            txtCommon(0).BackColor = System.Drawing.Color.White
        End If


        index = Nothing
    End Sub

    ''' <summary>
    ''' Returns the number after the last space in vl. For example, "ABC TRADERS 125": LastIndexOf
    ''' gives 11, plus 1 is 12, the substring is "125" and the result is 125. With no space,
    ''' LastIndexOf is -1, so the whole string is used. An empty string returns 0. A non-numeric
    ''' tail fails the Integer assignment under Resume Next, leaving 0.
    ''' </summary>
    Private Function asGetTOUTPartyCode(ByRef vl As String) As Integer
        On Error Resume Next
        Dim LastIndexOfSpace, AscCodeVar As Integer
        Dim AscCodeSVar As String = String.Empty
        If vl = "" Then
            asGetTOUTPartyCode = 0
        Else
            AscCodeSVar = vl
            LastIndexOfSpace = AscCodeSVar.LastIndexOf(" ") + 1
            AscCodeVar = AscCodeSVar.Substring(LastIndexOfSpace)
            asGetTOUTPartyCode = Val(AscCodeVar)
            AscCodeVar = Nothing
            LastIndexOfSpace = Nothing
            AscCodeSVar = Nothing
        End If
    End Function
    ''' <summary>
    ''' Prepares and may open the GSTIN dialog. A state code different from Mytable1000's marks the
    ''' supply inter-state (lblInterState "1") and leaves the supply fields editable. A matching
    ''' code copies place, address and state into the dialog and locks them. A registered party
    ''' (Label65 non-empty) always gets the dialog. An unregistered party gets it only when Text14
    ''' exceeds the limit stored in PARAMETER2.
    ''' </summary>
    Private Sub asToutGSTINDetails()
        On Error Resume Next
        Dim MfgDate As String = String.Empty
        Dim TotalRec As Integer
        Dim UnRegBillLimit As Double

        If Mytable1000.Fields("statecode").Value <> txtCommon(5).Text.Trim Then
            pmsFrmTransferoutObjectControls.lblInterState.Text = "1"
            If pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Enabled = True Then
                pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Focus()
            Else
                If pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Enabled = False Then
                    pmsFrmTransferoutObjectControls.Check1.Focus()
                End If
            End If
        Else
            pmsFrmTransferoutObjectControls.lblInterState.Text = "0"
            pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Text = Text2.Text
            pmsFrmTransferoutObjectControls.txtAddressOfSupply.Text = Text3.Text
            pmsFrmTransferoutObjectControls.txtSupplyState.Text = txtCommon(4).Text
            pmsFrmTransferoutObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text
            pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Enabled = False
            pmsFrmTransferoutObjectControls.txtAddressOfSupply.Enabled = False
            pmsFrmTransferoutObjectControls.txtSupplyState.Enabled = False
            pmsFrmTransferoutObjectControls.txtSupplyStateCode.Enabled = False
            ' The fields were just disabled, so this branch always ends up focusing Check1.
            If pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Enabled = True Then
                pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Focus()
            Else
                If pmsFrmTransferoutObjectControls.txtPlaceOfSupply.Enabled = False Then
                    pmsFrmTransferoutObjectControls.Check1.Focus()
                End If
            End If
        End If
        If Label65.Text.Trim <> "" Then
            pmsFrmTransferoutObjectControls.lblReg.Text = "1"
            pmsFrmTransferoutObjectControls.lblFocusObjIndex.Text = "1"
            pmsFrmTransferoutObjectControls.ShowDialog()
        Else
            pmsFrmTransferoutObjectControls.lblReg.Text = "0"
            TotalRec = 0
            ' Reads the unregistered-invoice limit row from PARAMETER2 by its FIELDNAME1.
            Dim dr As DataRow() = GetParameter2DataTable("fieldname1='GSTUNREGINVOICEVALUE'", False, 0, False)

            TotalRec = dr.Length
            UnRegBillLimit = 250000
            If TotalRec = 0 Then
                ' Creates the row with 250000 when it is missing, so later calls read it from the
                ' table instead of inserting again.
                Db.Execute(("INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('" & "GSTUNREGINVOICEVALUE" & "'," & 250000) & ")")
                UnRegBillLimit = 250000
            Else
                UnRegBillLimit = dr(0)("Fieldvalue1")
            End If
            ' Example: with the limit 250000, a Text14 value of 300000 opens the dialog with the
            ' state prefilled and Frame6 disabled, while 200000 opens nothing.
            If Val(Text14.Text) > UnRegBillLimit Then
                pmsFrmTransferoutObjectControls.txtSupplyState.Text = txtCommon(4).Text
                pmsFrmTransferoutObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text
                pmsFrmTransferoutObjectControls.Frame6.Enabled = False
                pmsFrmTransferoutObjectControls.lblFocusObjIndex.Text = "1"
                pmsFrmTransferoutObjectControls.ShowDialog()
            End If
        End If

        MfgDate = Nothing
        TotalRec = 0
        UnRegBillLimit = 0.0
    End Sub

    Private Sub txtTime_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTime.Leave
        On Error Resume Next

        txtTime.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' Only the "admin" group (case-insensitive) or the operator named "programmer" can unlock the
    ''' box. Tag keeps the current text so Escape or a "No" answer can restore it.
    ''' </summary>
    Private Sub txttoutrate1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttoutrate1.DoubleClick

        On Error Resume Next
        Dim group As String = String.Empty


        group = K_Return_Group(LoginOperator)
        If group.Trim.ToLower = "admin" Or LoginOperator.ToLower.Trim = "programmer" Then
            txttoutrate1.ReadOnly = False
            txttoutrate1.Tag = txttoutrate1.Text
            txttoutrate1.BackColor = System.Drawing.Color.White
            txttoutrate1.TabStop = True
        End If
        group = Nothing
    End Sub
    ''' <summary>
    ''' Escape restores the Tag text and relocks the box. Enter on an unlocked box asks for
    ''' confirmation, then saves the typed rate into the PARAMETER2 row keyed TOUTRATE/Transferout.
    ''' </summary>
    Private Sub txttoutrate1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttoutrate1.KeyPress
        On Error Resume Next
        Dim TOUTRate As Integer
        Dim Str_1 As String = String.Empty
        Dim Str_2 As Integer
        Dim Str_3 As String = String.Empty
        Dim Str_4 As String = String.Empty
        Dim STR_5 As Microsoft.VisualBasic.MsgBoxStyle

        Dim RecTout As New ADODB.Recordset
        Dim PostSTR As String = String.Empty
        Dim ChkRec As Integer = 0

        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            txttoutrate1.Text = txttoutrate1.Tag
            txttoutrate1.ReadOnly = True
            txttoutrate1.BorderStyle = System.Windows.Forms.BorderStyle.None
            txttoutrate1.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            txttoutrate1.TabStop = False
            Text8.Focus()
        End If
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            If txttoutrate1.ReadOnly = False Then
                STR_5 = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                Str_4 = txttoutrate1.Text.Trim
                ' Mid from position 1 for the full length is the whole trimmed text, so the prompt
                ' shows the new rate followed by the question.
                Str_3 = Space(4) & Mid(Str_4, 1, Str_4.Length) & " !!! " & Chr(13) & "Update the Rate."
                Str_2 = MsgBox(Str_3, STR_5)
                ' 6 is the Yes result of a YesNo message box.
                If Str_2 = 6 Then
                    Str_1 = txttoutrate1.Text
                    PostSTR = "select * from parameter2 where FieldName1='TOUTRATE' And FiledUsedName='Transferout'"
                    ' A static cursor makes RecordCount available for the existence check. The
                    ' pessimistic lock allows the row to be edited and updated through this
                    ' recordset.
                    RecTout.Open(PostSTR, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                    ChkRec = RecTout.RecordCount
                    ' An existing row is overwritten, and a missing one is created with the same
                    ' key. Either way FieldValue1 is set to 1 and FiledValue2 holds the rate text.
                    If ChkRec > 0 Then
                        TOUTRate = 1
                        RecTout.Fields("FieldValue1").Value = Val(TOUTRate)
                        RecTout.Fields("FiledValue2").Value = Str_1
                        txttoutrate1.Text = RecTout.Fields("FiledValue2").Value
                        RecTout.Update()
                    Else
                        RecTout.AddNew()
                        RecTout.Fields("FiledUsedName").Value = "Transferout"
                        RecTout.Fields("FieldName1").Value = "TOUTRATE"
                        TOUTRate = 1
                        RecTout.Fields("FieldValue1").Value = Val(TOUTRate)
                        RecTout.Fields("FiledValue2").Value = Str_1
                        RecTout.Update()
                    End If
                    If Not RecTout Is Nothing Then RecTout.Close()

                    txttoutrate1.ReadOnly = True
                    txttoutrate1.BorderStyle = System.Windows.Forms.BorderStyle.None
                    txttoutrate1.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
                    txttoutrate1.TabStop = False
                    Text8.Focus()
                Else
                    ' Answering No restores the old text but leaves the box unlocked for another
                    ' try.
                    txttoutrate1.Text = txttoutrate1.Tag
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        TOUTRate = Nothing
        Str_1 = Nothing
        Str_2 = Nothing
        Str_3 = Nothing
        Str_4 = Nothing
        STR_5 = MsgBoxStyle.OkOnly
        RecTout = Nothing
        PostSTR = Nothing
        ChkRec = Nothing
    End Sub
    Private Sub txttoutrate1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txttoutrate1.Leave
        On Error Resume Next
        txttoutrate1.ReadOnly = True
        txttoutrate1.BorderStyle = System.Windows.Forms.BorderStyle.None
        txttoutrate1.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
        txttoutrate1.TabStop = False
        'signal TabStop MUST BE FALSE WHEN READONLY IS TRUE...
    End Sub
    ''' <summary>
    ''' Closes the form after an OK/Cancel confirmation. In Accept mode with multi-window use, it
    ''' first checks for missing invoice numbers of this series and stays open if that check returns
    ''' False.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim STR2 As MsgBoxResult
        Dim jh, STR1 As String
        Dim back As Microsoft.VisualBasic.MsgBoxStyle
        Dim CheckAllBillExistinTable1 As Boolean
        If CType(Command2, System.Windows.Forms.Button).Text = "&Accept" Then
            If pms.UseMultiWindow = True Then
                CheckAllBillExistinTable1 = asCheckInvoiceIfItIsMissing("TOUT", Text5.Text, IIf(cmbSeriesName.Visible, cmbSeriesName.Text, ""))
                If CheckAllBillExistinTable1 = False Then Exit Sub
            End If
        End If


        back = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
        STR1 = CType(Command3, System.Windows.Forms.Button).Text.Trim
        ' Mid from position 2 drops the first character of Command3's caption, so "&Close" appears
        ' as "Close" in the prompt.
        jh = Space(4) & Mid(STR1, 2, STR1.Length) & " !!! " & Chr(13) & "Close This Window"
        STR2 = MsgBox(jh, back)
        If STR2 = MsgBoxResult.Ok Then Me.Close()
        STR2 = Nothing
        jh = Nothing
        STR1 = Nothing
        back = MsgBoxStyle.OkOnly
        CheckAllBillExistinTable1 = Nothing
    End Sub

    ''' <summary>
    ''' Takes the number after the last space of the party text and fetches a message for it, dated
    ''' by Text6 when that is a valid date. When the showtoutsalesperson parameter is set, the
    ''' number is looked up as msrno in PartyTableAll. The matched pcode's name and code then fill
    ''' Combo17, and the window caption is refreshed.
    ''' </summary>
    Private Sub TextParty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextParty.LostFocus
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim ASCCode, LastIndexOfSpace As Integer
        Dim StrTemp As String = String.Empty
        Dim TOUTPCode As Integer
        Dim STRPCode As String = String.Empty

        Dim ErrMsg As String = String.Empty
        Dim TempRs As Recordset
        Dim OutPCode As Integer
        TextParty.SelectionStart = 0

        StrTemp = TextParty.Text
        If StrTemp = "" Then
            Exit Sub
        End If

        LastIndexOfSpace = StrTemp.LastIndexOf(" ") + 1
        ASCCode = Val(StrTemp.Substring(LastIndexOfSpace))

        ' An invalid date leaves Str empty, so SK_ReturnOutMessage receives no date.
        If IsDate(Text6.Text) = True Then
            Str = Format(CDate(Text6.Text), "dd/MM/yyyy")
        End If
        If Trim(CStr(ASCCode)) <> "" Then
            OutPCode = Val(ASCCode)
            ErrMsg = SK_ReturnOutMessage(Str, OutPCode, 2)
        End If

        If KbModCommonForAll.GetParameterDataTable("showtoutsalesperson", False, 0) <> 0 Then
            If TOUTPCode = 0 Then
                Dim dtDetail1 As New DataTable
                dtDetail1 = pmsReturnDataFromDatatable(PartyTableAll, "msrno=" & ASCCode.ToString.Trim, "")
                If dtDetail1.Rows.Count > 0 Then
                    Dim dtDetail As DataTable = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & dtDetail1.Rows(0).Item("pcode"), "")
                    If dtDetail.Rows.Count > 0 Then
                        ' Combo17 gets the party name, two spaces and its pcode, which is the same
                        ' "text then number" shape that asGetTOUTPartyCode parses.
                        Combo17.Text = dtDetail.Rows(0).Item("pname") & "  " & dtDetail.Rows(0).Item("pcode").ToString
                    End If
                End If
            End If
        End If
        ' The caption reads "T. Sale Entry" while Command2 shows "&Accept", and "T. Sale Edit"
        ' otherwise, followed by the invoice number and party.
        SK_Mod_Req_Globalfunction.dmChangeFrmCaption(Me, IIf(CType(Command2, System.Windows.Forms.Button).Text = "&Accept", "T. Sale Entry", "T. Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)
        TextParty.SelectionStart = 0
        ErrMsg = Nothing
        OutPCode = Nothing
        Str = Nothing
        ASCCode = Nothing
        LastIndexOfSpace = Nothing
        StrTemp = Nothing
        STRPCode = Nothing
        TempRs = Nothing
    End Sub


    ''' <summary>
    ''' Runs only when the series combo is visible and has items, and a series must be chosen. The
    ''' series is looked up in Mytable341 to show "BOS" for invoice type "2". The next invoice
    ''' number is then assigned for that series with today's date, and cash or credit is defaulted
    ''' from a parameter.
    ''' </summary>
    Private Sub cmbSeriesName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSeriesName.LostFocus
        On Error Resume Next
        Dim Str As String = String.Empty
        Dim pcode1 As String = String.Empty
        Dim tmpser As Object
        Dim FieldName As String = String.Empty

        cmbSeriesName.BackColor = System.Drawing.Color.White
        If cmbSeriesName.Visible = False Then
            Exit Sub
        End If
        If cmbSeriesName.Items.Count = 0 Then
            Exit Sub
        End If

        ' DAO Seek uses the recordset's current index, so BillSeries1 is set before seeking by
        ' series name.
        Mytable341.Index = "BillSeries1"
        Dim SeName As String = String.Empty
        SeName = Trim(cmbSeriesName.Text)
        If SeName = "" Then
            MsgBox("Sorry!" & Chr(13) & "Bill Series is required! Please select Bill Series first.", MsgBoxStyle.Information, "Invalid Bill Series")
            cmbSeriesName.Focus()
            ' Opens the list so the user can pick a series right away.
            DropCombo(cmbSeriesName, 0)

            Exit Sub
        End If

        Mytable341.Seek("=", SeName)
        Dim strInvoicetype As String = String.Empty
        Dim TempSeries As Integer
        Dim PrdCount As Integer
        strInvoicetype = ""
        If Mytable341.NoMatch = False Then
            TempSeries = Mytable341.Fields("SeriesSize").Value + 1
            strInvoicetype = Mytable341.Fields("invoicetype").Value
        Else
            TempSeries = 1
        End If
        ' Invoice type "2" shows "BOS" in LabelShow(39). Any other type, or a series not found,
        ' hides it.
        If strInvoicetype = "2" Then
            LabelShow(39).Visible = True
            LabelShow(39).Text = "BOS"
        Else
            LabelShow(39).Visible = False
            LabelShow(39).Text = ""
        End If
        FieldName = "Invno"
        tmpser = TempSeries
        pcode1 = "transferout"
        Str = SeName


        SK_CheckMultiStrSnoDAOForSale(Text5, Text78, "invno", "", "transferout", Db, Me.Handle.ToInt32)

        ' Today's date goes into Text6 before numbering, because JK_NewMultiSeriesNo_All is passed
        ' Text6.Text as the invoice date.
        Text6.Text = Format(Today, "dd/MM/yyyy")

        SeName = cmbSeriesName.Text
        If Trim(SeName) <> "" Then
            ' Main hands the numbering object the connection strings and login details.
            ' JK_NewMultiSeriesNo_All then gets Text5, the series name, date and "transferout"
            ' table to produce the number.
            pmsessgballTransferout.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            pmsessgballTransferout.JK_NewMultiSeriesNo_All(Text5, SeName, Text6.Text, Text78.Text, "transferout", "csno", "invdate", True, 0, Me.Handle.ToInt32, 0)



            ' Lets pending window messages run so the new number and date repaint before the next
            ' steps.
            Application.DoEvents()
        End If
        If KbModCommonForAll.GetParameterDataTable("defaultcashcredit", False, 0) = True Then
            Combo9.Text = "Cash"
        Else
            Combo9.Text = "Credit"
        End If
        PrdCount = ProDSeriesSelection(Combo17.Text, P_ProdForm)
        ' A zero product count from the series selection also resets P_PrdCount to 0.
        If PrdCount = 0 Then
            P_PrdCount = 0
        End If
        strInvoicetype = Nothing
        Str = Nothing
        pcode1 = Nothing
        tmpser = Nothing
        FieldName = Nothing
        PrdCount = 0
        SeName = Nothing
    End Sub

    ''' <summary>
    ''' GotFocus calls pmsStopRepeatedExecutionDoubleType with (True, False). Here it is called with
    ''' (False, True), and a True result skips recalculating totals and profit details.
    ''' </summary>
    Private Sub Text32_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text32.LostFocus
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.White
        If pmsStopRepeatedExecutionDoubleType(Text32, False, True) = True Then
            Exit Sub
        End If
        TransferOutCalTotal(Me)
        ToutHotInformationProfit(Me)
    End Sub
    Private Sub Text32_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text32.GotFocus
        On Error Resume Next
        TextSelect(Text32)
        pmsStopRepeatedExecutionDoubleType(Text32, True, False)
        Text32.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Highlights the box and clears InsertKeyPressedOnProductBrowser. The quantity panel is
    ''' brought to the front only when the saleautoshowqtyf2 parameter is on and the panel's
    ''' AccessibleDescription is "1".
    ''' </summary>
    Private Sub Text8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text8.GotFocus
        On Error Resume Next
        TextSelect(Text8)

        Text8.BackColor = System.Drawing.Color.Lime
        pmsStopRepeatedExecutionDoubleType(Text8, True, False)
        InsertKeyPressedOnProductBrowser = 0

        If KbModCommonForAll.GetParameterDataTable("saleautoshowqtyf2", False, 0) = True Then
            If PmsSaleQuantityF2F3.AccessibleDescription = "1" Then
                PmsSaleQuantityF2F3.Visible = True
                PmsSaleQuantityF2F3.BringToFront()
            Else
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each combo's list is closed on leave so it does not stay dropped down after focus moves on.
    ''' </summary>
    Private Sub Combo7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo7.Leave
        On Error Resume Next
        Combo7.DroppedDown = False
    End Sub

    Private Sub Combo9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo9.Leave
        On Error Resume Next
        Combo9.DroppedDown = False
    End Sub

    Private Sub Combo17_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo17.Leave
        On Error Resume Next
        Combo17.DroppedDown = False
    End Sub

    Private Sub Combo25_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo25.Leave
        On Error Resume Next
        Combo25.DroppedDown = False
    End Sub


    ''' <summary>
    ''' While seriesExistTout is 0, every resize puts pnlInvno back at Left 3.
    ''' </summary>
    Private Sub Form1101_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If seriesExistTout = 0 Then pnlInvno.Left = 3
    End Sub



    Private Sub Text18_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text18.Leave
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub Text37_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Enter (13) jumps focus straight to Command2.
    ''' </summary>
    Private Sub Text52_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then

            Command2.Focus()

        End If
    End Sub

End Class
