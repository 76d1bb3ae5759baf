' Saves a transfer-out invoice from this form, posts its receipts and tax details, and then prints
' it. The save routine first validates the state code, the cash-billing rule and the price check.
' It removes the button handlers, saves the invoice and writes the user log, and may add journal,
' money-receipt and dues-adjustment entries. It then stores sale and return tax details and resets
' those forms. Finally it picks a print path from the bill series and the default print
' destination, then either reinitialises the form (Accept) or restores the invoice number
' (Modify). The remaining handlers recolour Command18 on focus and open a tax master form.
Imports pmsCommonNet4
Imports pmsCommonNet4_for_access
Imports PmsUtl


Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    Public WithEvents Grid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command18 As System.Windows.Forms.Button
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs the whole save-and-print sequence for the current invoice, in the order its steps
    ''' appear; the invoice number and series are captured before saving so logging, printing and
    ''' the Modify restore all use the values from save time.
    ''' </summary>
    Private Sub Command18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim createCurrencyBox As Boolean

        ' Under On Error Resume Next a failing statement is skipped and the next one runs, so
        ' later steps such as printing still execute after an earlier step raises an error.
        On Error Resume Next
        Dim asWorkingDate As String = String.Empty
        Dim RecordName As String = String.Empty
        Dim checkBinChar As String = String.Empty
        Dim PrintRecordNameWin As String = String.Empty
        Dim tempPrintRs, RsPrint As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim PrintSQL As String = String.Empty
        Dim AsRemarksStyle As String = String.Empty
        Dim strSqlPrint As String = String.Empty
        Dim aRevision As String
        Dim mary() As String
        Dim asHold As String = String.Empty

        Dim cValue As Double
        Dim TDeliverycharge As Double

        ' This call sits outside the Command2.Enabled check, so it runs even when nothing else in
        ' the routine does.
        Sk_ModGlobalForDAO.SK_PrevMultiStrSnoDAOForTout(Me, 0, Text5, "", "Invno", "", "transferout", pms.Db, Text6.Text, "Invdate", 0, 0, 0, False)

        ' Every save, receipt and print step is gated on Command2 being enabled; otherwise the
        ' routine ends after the call above.
        If Command2.Enabled = True Then

            ' The trimmed state code must not be empty, "0" or "00"; for example " 00 " trims to
            ' "00" and is rejected. The state name box txtCommon(4) is then enabled, highlighted
            ' and focused so the user can correct it.
            If txtCommon(5).Text.Trim = "0" Or txtCommon(5).Text.Trim = "00" Or txtCommon(5).Text.Trim = "" Then
                MsgBox("State Name With Valid State Code Is Required.", MsgBoxStyle.Information, "Invalid State Code")
                txtCommon(4).Enabled = True
                txtCommon(4).TabStop = True
                txtCommon(4).BackColor = ColorTranslator.FromOle(&HC0FFFF)
                txtCommon(4).Focus()
                Exit Sub
            End If

            ' Cash invoices are refused when CashBillingDisable reports that cash billing is off;
            ' other payment modes skip this test.
            If Combo9.SelectedItem = "Cash" Then
                If pms.CashBillingDisable(Me) Then
                    MsgBox("Cash billing is restricted as per the PMS Control Panel settings.", MsgBoxStyle.Information, "Cash Billing Disable")
                    Exit Sub
                End If
            End If

            ' A result of 2 stops the save before anything is written; any other value lets it
            ' continue.
            Dim pricechanged As Integer = Module1101.TransferOutCheck(Me)
            Dim cHistorySeries As String = ""
            If pricechanged = 2 Then
                Exit Sub
            End If
            ' Button handlers stay detached while the save and print run and are attached again by
            ' ToutBtnAddHandle further down.
            ToutBtnRemoveHandle()

            ' asHold keeps the invoice number from Text5 for the log, the print calls and the
            ' Modify restore. In Accept mode JK_AcceptAll also receives that number, the
            ' "transferout" name and this window's handle.
            If Command2.Text = "&Accept" Then
                asHold = Text5.Text
                pmsessgballPack.JK_AcceptAll(Text5.Text, "transferout", Me.Handle.ToInt32)
            Else
                asHold = Text5.Text
            End If
            ' The series name is kept in a local so the later billseries lookup uses the series
            ' chosen when the invoice was saved.
            cHistorySeries = cmbSeriesName.Text.Trim
            If Command2.Text = "&Accept" Then
                asToutGSTINDetails()
            End If

            ' cValue, createCurrencyBox and aRevision are read later but assigned nowhere else in
            ' this routine, so this call is their only possible source.
            Call TransferOutAdd(Me, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5, cValue, createCurrencyBox, Nothing, aRevision, userLogProduct)
            ' The log mode is 1 when the button caption without "&" is "Accept" and 2 otherwise;
            ' for example "&Modify" becomes "Modify" and gives 2.
            Call PmsUtl.WriteUserlog_Thread(Me.Text, asHold, "TOUT", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", userLogProduct, CInt(IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2)), 3301)

            txtProdPos.Text = ""

            ' The journal receipt is added only when the module's useRefundAmountTout flag is set.
            If Module1101.useRefundAmountTout = True Then
                Call JournalReceiptTOUTFormAdd(Me, "")
            End If

            Dim asTime As String
            asTime = String.Empty
            asTime = asTime & vbCrLf & "11. " & Format$(Now(), "hh:mm:ss")
            If Combo9.Text = "Credit" Then
                ' For Credit, the money receipt and everything after it are skipped only if
                ' showcurrencybox is 2 or 3, cValue differs from the Text14 total and no currency
                ' box was created. Example: setting 2, cValue 500, Text14 "450", no box jumps to
                ' Leave_here. For other modes a setting of 2 or 3 without a box always jumps.
                If (pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3) And cValue <> Val(Text14.Text) Then
                    If Not createCurrencyBox Then
                        GoTo Leave_here
                    End If
                End If
            ElseIf pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3 Then
                If Not createCurrencyBox Then
                    GoTo Leave_here
                End If
            End If

            Dim sMoneyType As String
            Dim ChNo As String
            Dim ChDate As String
            Dim sBankName As String
            Dim btnid As String
            ' The payment mode shown on SK_FrmInvCamnt is mapped to a one-letter code, with any
            ' unknown or empty text treated as cash "C". Cheque number, date, bank and id are
            ' copied only for non-cash codes and otherwise stay unset.
            With SK_FrmInvCamnt
                sMoneyType = .Text10.Text
                If sMoneyType = "CASH" Then
                    sMoneyType = "C"
                ElseIf sMoneyType = "CHEQUE" Then
                    sMoneyType = "H"
                ElseIf sMoneyType = "DRAFT" Then
                    sMoneyType = "D"
                ElseIf sMoneyType = "ECS" Then
                    sMoneyType = "E"
                ElseIf sMoneyType = "CARD" Then
                    sMoneyType = "R"
                Else
                    sMoneyType = "C"
                End If
                If sMoneyType <> "C" Then
                    ChNo = .MaskEdBox2.Text
                    ChDate = .Text9.Text
                    sBankName = .Text8.Text
                    btnid = .Text11.Text
                End If
            End With

            ' The receipt amount is cValue only when a currency box was created; otherwise 0 is
            ' passed with the same payment details.
            If createCurrencyBox Then

                Call MoneyReceiptTransferOutFormAdd(Me, cValue, 0, createCurrencyBox, sMoneyType, ChDate, ChNo, btnid, sBankName, TDeliverycharge, False)
            Else
                Call MoneyReceiptTransferOutFormAdd(Me, 0, 0, createCurrencyBox, sMoneyType, ChDate, ChNo, btnid, sBankName, TDeliverycharge, False)
            End If

            sTime = sTime & vbCrLf & "10: " & Format(Now(), "dd/MM/yyyy hh:mm:ss tt")

            ' If Accept Mode only then pic one sno of money and call this here

            If Command2.Text = "&Accept" Then
                If aRevision <> "" Then
                    ' aRevision is split on "*": the first part must be above zero for an
                    ' adjustment, the second is the amount and the third the adjustment detail.
                    ' For example "1*250*A" posts 250 with detail "A".
                    mary = Split(aRevision, "*")
                    If Val(mary(0)) > 0 Then
                        Dim amtadjsno As String = ""
                        amtadjsno = MoneyReceiptTransferOutForDuesAmountAdjustment(Me,
                                   createCurrencyBox,
                                   sMoneyType,
                                   ChDate,
                                   ChNo,
                                   btnid, sBankName,
                                   Val(mary(1)),
                                   mary(2))
                        If mary(2) <> "" Then
                            ' The label's text is swapped for the adjustment detail so
                            ' Sk_SaveBillAdjDetailDAO, which receives the label, saves that
                            ' detail; the old text is put back right after.
                            Dim aRevision1 As String = LabelShow(2).Text
                            LabelShow(2).Text = mary(2)
                            Sk_SaveBillAdjDetailDAO(amtadjsno, LabelShow(2), ADJ_TYPE.ADJ_MRT, pms.Db, "&MODIFY")
                            LabelShow(2).Text = aRevision1
                        End If
                        ' Rows in xxx whose sno is "[money]" followed by the new receipt number
                        ' are removed once the adjustment is saved.
                        pms.Db.Execute("delete from xxx where sno='[money]" & amtadjsno & "'")


                    End If
                End If
            End If
            ' Sale tax details are saved under "TOUT" using ListGrid's row count, and return tax
            ' details under "TOUTRET" using the return form's Grid2 row count. Each tax form is
            ' then closed and replaced with a new instance so the next invoice starts with empty
            ' details.
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_TOUT, Command2.Text.Replace("&", "").ToUpper(), "TOUT", Text5.Text, ListGrid.Rows)

            pmsFrmTaxDetail_TOUT.Close()
            pmsFrmTaxDetail_TOUT = Nothing
            pmsFrmTaxDetail_TOUT = New pmsFrmTaxDetails
            pmsSaveModifyTaxDetails(frmToutF5.pmsFrmTaxDetail_RETURN, Command2.Text.Replace("&", "").ToUpper(), "TOUTRET", Text5.Text, frmToutF5.Grid2.Rows.Count)
            frmToutF5.pmsFrmTaxDetail_RETURN.Close()
            frmToutF5.pmsFrmTaxDetail_RETURN = Nothing
            frmToutF5.pmsFrmTaxDetail_RETURN = New pmsFrmTaxDetails

            asPrepairSMSForTOUT()

            ' The sale-return form is rebuilt after Accept but kept in Modify mode.
            If Command2.Text <> "&Modify" Then
                frmToutF5.Dispose()
                frmToutF5 = New PmsfrmSaleReturn
            End If

            'Print Section

            '2.based on number of print setting , print the invoice
            Dim lNoOfTimesPrintSelected As Integer = 1
            Dim lPrintSelected As Integer = 0

            Dim dr As DataRow()
            ' The defaultprintset row supplies the copy count in FieldValue1, falling back to 1
            ' when it is zero, negative or not numeric, and the print mode in FiledValue2. With 3
            ' copies and mode 2 the printer gets three jobs of one copy each; any other mode sends
            ' one job of three copies.
            dr = GetParameter2DataTable("FieldName1='defaultprintset'", False, 0, False)
            If dr.Length > 0 Then
                lNoOfTimesPrintSelected = Val(dr(0).Item("FieldValue1").ToString())
                If Not lNoOfTimesPrintSelected > 0 Then
                    lNoOfTimesPrintSelected = 1
                End If

                If Not IsDBNull(dr(0).Item("FiledValue2")) Then
                    lPrintSelected = Val(dr(0).Item("FiledValue2").ToString())
                End If

            End If

            ' Mytable900's index must be set here because the quick-print branch seeks it by
            ' record name.
            pms.Mytable900.Index = "distributionparameter1"
            pms.Mytable341.Index = "BillSeries1"
            pms.Menu1101q = 502
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim iDefaultPrint As Integer
            ' A default print destination of 6 routes printing through WindowsPrintingCustom; any
            ' other value uses PrintDialogPrint_QuickPrint.
            iDefaultPrint = Val(GetParameterDataTable("defaultprintdestination", False, 0))


            ' When a series was chosen, its TOUT billseries row supplies the layout names; if no
            ' such row exists this branch prints nothing.
            If Len(cHistorySeries) > 0 Then
                PrintSQL = "select billseries.* from billseries where seriesname='" & cHistorySeries.Replace("'", "''") & "' and billtype = 'TOUT' "

                tempPrintRs = pms.Db.OpenRecordset(PrintSQL)
                If tempPrintRs.RecordCount > 0 Then
                    tempPrintRs.MoveFirst()
                    If Not IsDBNull(tempPrintRs.Fields("PrintRecordName").Value()) Then
                        RecordName = tempPrintRs.Fields("PrintRecordName").Value()
                    Else
                        RecordName = ""
                    End If

                    ' Blank layout names fall back to "TRANSFEROUT".
                    If RecordName.Trim = "" Then
                        RecordName = "TRANSFEROUT"
                    End If

                    If Not IsDBNull(tempPrintRs.Fields("PrintRecordNameWin").Value()) Then
                        PrintRecordNameWin = tempPrintRs.Fields("PrintRecordNameWin").Value()
                    Else
                        PrintRecordNameWin = ""
                    End If

                    If PrintRecordNameWin.Trim = "" Then
                        PrintRecordNameWin = "TRANSFEROUT"
                    End If

                    If iDefaultPrint = 6 Then
                        strSqlPrint = "select recordname,invoiceprintno,headline10 from distributionparameter where recordname ='" & PrintRecordNameWin.Replace("'", "''") & "'"
                        RsPrint = pms.Db.OpenRecordset(strSqlPrint)
                        ' If the series layout has no distributionparameter row, the lookup
                        ' retries with "TRANSFEROUT".
                        If RsPrint.EOF And PrintRecordNameWin.Trim.ToUpper <> "TRANSFEROUT" Then
                            PrintRecordNameWin = "TRANSFEROUT"
                            strSqlPrint = "select recordname,invoiceprintno,headline10 from distributionparameter where recordname ='" & PrintRecordNameWin & "'"
                            RsPrint = pms.Db.OpenRecordset(strSqlPrint)
                        End If

                        If Not RsPrint.EOF Then
                            If Not IsDBNull(RsPrint.Fields("headline10").Value()) Then
                                checkBinChar = RsPrint.Fields("headline10").Value()
                            Else
                                checkBinChar = ""
                            End If
                        End If

                        If Not IsDBNull(tempPrintRs.Fields("remarksstyle").Value()) Then
                            AsRemarksStyle = tempPrintRs.Fields("remarksstyle").Value()
                        Else
                            AsRemarksStyle = ""
                        End If

                        ' A saved default print record, when not empty, overrides the layout taken
                        ' from the series.
                        Dim Res As String = GetSavedDefaultPrintRecord("TRANSFEROUT", True)

                        If Res <> "" Then
                            PrintRecordNameWin = Res
                        End If
                        If lPrintSelected = 2 Then

                            For i = 1 To lNoOfTimesPrintSelected

                                WindowsPrintingCustom(PrintRecordNameWin, PrintRecordNameWin, asHold, 0, 0, 1, "PRINTER", "", "", "", False, False)
                            Next

                        Else
                            WindowsPrintingCustom(PrintRecordNameWin, PrintRecordNameWin, asHold, 0, 0, lNoOfTimesPrintSelected, "PRINTER", "", "", "", False, False)
                        End If

                    Else
                        strSqlPrint = "select recordname,invoiceprintno from distributionparameter where recordname ='" & RecordName.Replace("'", "''") & "'"
                        RsPrint = pms.Db.OpenRecordset(strSqlPrint)
                        If RsPrint.EOF And RecordName.Trim.ToUpper <> "TRANSFEROUT" Then
                            RecordName = "TRANSFEROUT"
                            strSqlPrint = "select recordname,invoiceprintno from distributionparameter where recordname ='" & RecordName & "'"
                            RsPrint = pms.Db.OpenRecordset(strSqlPrint)
                        End If
                        ' Positions Mytable900 on the chosen record before the quick print runs.
                        pms.Mytable900.Seek("=", RecordName)
                        If Not RsPrint.EOF AndAlso Not IsDBNull(RsPrint.Fields("invoiceprintno").Value()) Then
                            checkBinChar = RsPrint.Fields("invoiceprintno").Value()
                        Else
                            checkBinChar = ""
                        End If
                        Select Case checkBinChar
                            Case 4444
                            Case Else
                        End Select
                        PrintDialogPrint_QuickPrint("TRANSFEROUT", asHold, RecordName, lNoOfTimesPrintSelected)
                    End If
                End If

            Else

                If iDefaultPrint = 6 Then
                    PrintRecordNameWin = "TRANSFEROUT"
                    Dim Res As String = GetSavedDefaultPrintRecord("TRANSFEROUT", True)

                    If Res <> "" Then
                        PrintRecordNameWin = Res
                    End If

                    strSqlPrint = "select recordname,invoiceprintno,headline10 from distributionparameter where recordname ='" & PrintRecordNameWin.Replace("'", "''") & "'"
                    RsPrint = pms.Db.OpenRecordset(strSqlPrint)
                    If Not RsPrint.EOF Then
                        If Not IsDBNull(RsPrint.Fields("headline10").Value()) Then
                            checkBinChar = RsPrint.Fields("headline10").Value()
                        Else
                            checkBinChar = ""
                        End If
                    End If
                    ' Without a series there is no billseries row, so no remarks style applies.
                    AsRemarksStyle = ""
                    If lPrintSelected = 2 Then


                        For i = 1 To lNoOfTimesPrintSelected

                            WindowsPrintingCustom(PrintRecordNameWin, PrintRecordNameWin, asHold, 0, 0, 1, "PRINTER", "", "", "", False, False)
                        Next

                    Else
                        WindowsPrintingCustom(PrintRecordNameWin, PrintRecordNameWin, asHold, 0, 0, lNoOfTimesPrintSelected, "PRINTER", "", "", "", False, False)
                    End If
                Else
                    Call PrintDialogPrint_QuickPrint("TRANSFEROUT", asHold, "TRANSFEROUT", lNoOfTimesPrintSelected)

                End If
            End If

            Dim asCmdbutonIndex As String
            asCmdbutonIndex = String.Empty
            asCmdbutonIndex = Command2.Text

            ' Accept mode reinitialises the form for the next invoice before handlers are
            ' reattached.
            If Command2.Text = "&Accept" Then
                TransferOutLoad_INIT(Me, 1)
            End If


            ToutBtnAddHandle()

            ' Modify mode clears column 60 in every ListGrid row and puts the saved invoice number
            ' back into Text5.
            If Command2.Text = "&Modify" Then
                Dim sProj As Integer
                For sProj = 0 To ListGrid.Rows - 1
                    ListGrid.TextMatrix(sProj, 60) = ""
                Next
                Text5.Text = asHold
            End If

' Reached both at the end of a normal save and from the currency-box jumps; it refreshes the
' last-invoice display in FLX1(2) for this operator before releasing locals.
Leave_here:
            asLastInvGross.asShowLastFinishedInvoiceAndGross(pms.G_Con.ConnectionString, FLX1.Item(2), "TOUT", pms.LoginOperator, True)
            asWorkingDate = Nothing
            RecordName = Nothing
            checkBinChar = Nothing
            PrintRecordNameWin = Nothing
            tempPrintRs = Nothing
            RsPrint = Nothing
            PrintSQL = Nothing
            AsRemarksStyle = Nothing
            strSqlPrint = Nothing
            asHold = Nothing
            i = Nothing
            j = Nothing
            k = Nothing
            iDefaultPrint = Nothing
            cHistorySeries = Nothing
            pricechanged = Nothing
            lPrintSelected = Nothing
            lNoOfTimesPrintSelected = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Focus turns the button red and leaving it turns it lime, so the focused button stands out.
    ''' </summary>
    Private Sub Command18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Enter

        On Error Resume Next

        Command18.BackColor = Color.Red

    End Sub

    Private Sub Command18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Leave

        On Error Resume Next

        Command18.BackColor = Color.Lime

    End Sub

    Private Sub Command19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Click

        On Error Resume Next

        ' The flag is set before the tax master opens. Form19 is created late-bound as Object, so
        ' Combo4 is resolved at run time; its type is preset to "SALE" before SK_MasterForm shows
        ' it with Combo10.
        pms.NewTaxNameCre = 1

        Dim aTaxForm As Object = New Form19
        aTaxForm.Combo4.Text = "SALE"
        SK_G_Mod_Globalfunction.SK_MasterForm(Combo10, aTaxForm, 1)

    End Sub

End Class
