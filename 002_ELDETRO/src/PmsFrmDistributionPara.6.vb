' Saves one named record's bill-middle print layout settings from this form's controls into two
' database tables. RK_BillMiddle2Add turns each on/off checkbox into an integer flag, -1 for
' checked and 0 for unchecked. It reads text boxes for print names, column positions, sizes and
' styles. It then runs two parameterised OleDb UPDATE statements in turn on the shared connection
' G_con1: first against distributionparameter, then against distributionpara, both matched on
' recordname. Errors do not stop the routine, because the handler resumes at the next statement,
' and the caller gets no signal that anything failed.
Imports System.Data.OleDb
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Checked state becomes the dispertot flag written to distributionpara, while the print
    ''' name, column and size for that entry come from the Textdispertot boxes.
    ''' </summary>
    Public WithEvents Chkboxdispertot As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Drives the Composition flag in distributionpara, which is saved together with
    ''' TextCompositionPrintName, TextCompositionPos and TextCompositionSize.
    ''' </summary>
    Public WithEvents ChkboxComposition As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Its flag is stored in the interestdiscountbillprint column of distributionparameter, and the
    ''' box declared next supplies interestdiscountbillprintname for that same table.
    ''' </summary>
    Public WithEvents ChkboxInterestDisBill As System.Windows.Forms.CheckBox
    Public WithEvents TextInterestDisBillPrintName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Read with Val into MrpTotalStyle and NetAmountStyle of distributionpara, so NetAmountStyle
    ''' lands in the second table even though the net-sale flag, name and column go to the first.
    ''' </summary>
    Public WithEvents TextMRPTotalStyle As System.Windows.Forms.TextBox
    Public WithEvents TextNetSaleAmtStyle As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Size boxes are read with Val into MrpTotalPrintSize and TRateAmountPrintSize, so blank or
    ''' non-numeric text is saved as 0.
    ''' </summary>
    Public WithEvents TextMRPTotalSize As System.Windows.Forms.TextBox
    Public WithEvents TextTRateAmountSize As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Column-position boxes: TextLeakagePos and TextTaxAmountPos feed distributionparameter, while
    ''' TextMRPTotalPos and TextTRateAmountPos feed distributionpara.
    ''' </summary>
    Public WithEvents TextLeakagePos As System.Windows.Forms.TextBox
    Public WithEvents TextMRPTotalPos As System.Windows.Forms.TextBox
    Public WithEvents TextTRateAmountPos As System.Windows.Forms.TextBox
    Public WithEvents TextTaxAmountPos As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Print-name boxes are trimmed before saving and are bound as VarChar; an empty box saves an
    ''' empty string.
    ''' </summary>
    Public WithEvents TextLeakagePrintName As System.Windows.Forms.TextBox
    Public WithEvents TextMRPTotalPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextTRateAmountPrintName As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Writes every layout setting for the record named RecName by updating existing rows only. If
    ''' no row has that recordname, both commands affect nothing and nothing reports it. The
    ''' function declares no return type and never assigns a result, so it returns Nothing.
    ''' </summary>
    Function RK_BillMiddle2Add(ByVal RecName As String)
        ' Any runtime error jumps to RkAdderr, which resumes at the statement after the one that
        ' failed. For example, if the first ExecuteNonQuery throws because G_con1 is not open, the
        ' Dispose and the whole second update still run, and no error reaches the caller.
        On Error GoTo RkAdderr

        ' Both strings are filled further down; UpdateSQlAbove goes to distributionparameter and
        ' UpdateSQlMiddle to distributionpara.
        Dim UpdateSQlAbove As String = String.Empty
        Dim UpdateSQlMiddle As String = String.Empty
        Dim UpdateCmd As OleDbCommand = New OleDbCommand
        Dim UpdateCmdExecute As OleDbCommand = New OleDbCommand
        ' Each flag starts at 0 and is set by exactly one checkbox below; -1 is the integer value
        ' of True in Visual Basic, which is why checked maps to -1.
        Dim distAmountRate As Integer = 0
        Dim distFlatRate As Integer = 0
        Dim distNetsaleAmount As Integer = 0
        Dim distTaxAmount As Integer = 0
        Dim distInterestDiscountBill As Integer = 0
        Dim distShort As Integer = 0
        Dim distCases As Integer = 0
        Dim distPackInv As Integer = 0
        Dim distPrivateMark As Integer = 0
        Dim distLeakage As Integer = 0
        Dim distMrpTotal As Integer = 0
        Dim distTRateAmount As Integer = 0
        Dim distFreeAmt As Integer = 0
        Dim distMarginAmt As Integer = 0
        Dim distTotMarginAmt As Integer = 0
        Dim distWt As Integer = 0
        Dim distUnit As Integer = 0
        Dim distProductComposition As Integer = 0
        Dim distDisPerTot As Integer = 0
        Dim distComposition As Integer = 0
        Dim distGodown As Integer = 0
        Dim distSalesMan As Integer = 0
        ' Each If block maps one checkbox to its flag. A new option needs a flag here, a column in
        ' the matching SQL string and a parameter added at the same position in that command's
        ' list.
        If ChkAmountRate.Checked = True Then
            distAmountRate = -1
        Else
            distAmountRate = 0
        End If
        If ChkFlatRate.Checked = True Then
            distFlatRate = -1
        Else
            distFlatRate = 0
        End If
        If ChkboxNetSaleAmt.Checked = True Then
            distNetsaleAmount = -1
        Else
            distNetsaleAmount = 0
        End If
        If ChkboxTaxAmount.Checked = True Then
            distTaxAmount = -1
        Else
            distTaxAmount = 0
        End If
        If ChkboxInterestDisBill.Checked = True Then
            distInterestDiscountBill = -1
        Else
            distInterestDiscountBill = 0
        End If
        If ChkboxShort.Checked = True Then
            distShort = -1
        Else
            distShort = 0
        End If
        If ChkboxCases.Checked = True Then
            distCases = -1
        Else
            distCases = 0
        End If
        If ChkboxPackInv.Checked = True Then
            distPackInv = -1
        Else
            distPackInv = 0
        End If
        If ChkboxPrivateMark.Checked = True Then
            distPrivateMark = -1
        Else
            distPrivateMark = 0
        End If
        If ChkboxLeakage.Checked = True Then
            distLeakage = -1
        Else
            distLeakage = 0
        End If
        If ChkboxMRPTotal.Checked = True Then
            distMrpTotal = -1
        Else
            distMrpTotal = 0
        End If
        If ChkboxTRateAmount.Checked = True Then
            distTRateAmount = -1
        Else
            distTRateAmount = 0
        End If
        If ChkboxFreeAmt.Checked = True Then
            distFreeAmt = -1
        Else
            distFreeAmt = 0
        End If
        If ChkboxMarginAmt.Checked = True Then
            distMarginAmt = -1
        Else
            distMarginAmt = 0
        End If
        If ChkboxTotMarginAmt.Checked = True Then
            distTotMarginAmt = -1
        Else
            distTotMarginAmt = 0
        End If
        If ChkboxWeight.Checked = True Then
            distWt = -1
        Else
            distWt = 0
        End If
        If ChkUnit.Checked = True Then
            distUnit = -1
        Else
            distUnit = 0
        End If
        If ChkboxProdComp.Checked = True Then
            distProductComposition = -1
        Else
            distProductComposition = 0
        End If
        ' Feeds the dispertot column of the second statement.
        If Chkboxdispertot.Checked = True Then
            distDisPerTot = -1
        Else
            distDisPerTot = 0
        End If
        If ChkboxComposition.Checked = True Then
            distComposition = -1
        Else
            distComposition = 0
        End If

        ' The godown and salesman flags are saved only in distributionpara, next to their print
        ' name, column and size.
        If ChkboxGodown.Checked = True Then
            distGodown = -1
        Else
            distGodown = 0
        End If

        If ChkSalesMan.Checked = True Then
            distSalesMan = -1
        Else
            distSalesMan = 0
        End If

        ' OleDb binds parameters by position, not by name, so the Add calls for this command must
        ' follow the placeholder order in this string exactly. Inserting a column here without
        ' adding its parameter at the matching point shifts every later value into the wrong
        ' column. recordname comes last because the WHERE clause ends the statement.
        UpdateSQlAbove = "Update distributionparameter Set amountrate=@amountrate,amountrateprint=@amountrateprint,amountratecol=@amountratecol,flatrate=@flatrate,flatrateprint=@flatrateprint," & _
                         "netsaleamount=@netsaleamount,netsaleamountprint=@netsaleamountprint,netsaleamountcol=@netsaleamountcol,Taxamount=@Taxamount,Taxamountprint=@Taxamountprint,Taxamountcol=@Taxamountcol,interestdiscountbillprint=@interestdiscountbillprint," & _
                         "interestdiscountbillprintname=@interestdiscountbillprintname,printmidstyle=@printmidstyle,[short]=[@Short],[shortprint]=[@shortprint],[shortcol]=[@shortcol],cases=@cases,casesprint=@casesprint,casescol=@casescol,PackInv=@PackInv,PackInvPrint=@PackInvPrint," & _
                         "PackInvCol=@PackInvCol,privatemark=@privatemark,privatemarkprint=@privatemarkprint,privatemarkcol=@privatemarkcol,leakage=@leakage,leakageprint=@leakageprint," & _
                         "leakagecol=@leakagecol,actualratescheme=@actualratescheme,TaxTotalCol=@TaxTotalCol,netdiscvalue=@netdiscvalue Where recordname=@recordname"

        ' The second statement targets a differently named table, distributionpara, and holds the
        ' MRP total, T-rate amount, free amount, margin, total margin, weight, unit, product
        ' composition, dispertot, composition, godown and salesman settings. The same
        ' positional-binding rule applies to its parameter list.
        UpdateSQlMiddle = "Update distributionpara Set [MrpTotal]=[@MrpTotal],[MrpTotalPrint]=@MrpTotalPrint,[MrpTotalCol]=@MrpTotalCol,[MrpTotalPrintSize]=@MrpTotalPrintSize,[MrpTotalStyle]=@MrpTotalStyle,[NetAmountStyle]=@NetAmountStyle,[TRateAmount]=@TRateAmount,[TRateAmountPrint]=@TRateAmountPrint,[TRateAmountCol]=@TRateAmountCol," & _
                         " [TRateAmountPrintSize]=@TRateAmountPrintSize," & _
                         "[FreeAmt]=@FreeAmt,[FreeAmtPrint]=@FreeAmtPrint,[FreeAmtCol]=@FreeAmtCol,[FreeAmtPrintSize]=@FreeAmtPrintSize,[FreeAmtType]=@FreeAmtType,[MarginAmt]=@MarginAmt,[MarginAmtPrintName]=@MarginAmtPrintName,[MarginAmtCol]=@MarginAmtCol,[MarginAmtSize]=@MarginAmtSize,[MarginAmtStyle]=@MarginAmtStyle," & _
                         "[TotMarginAmt]=@TotMarginAmt,[TotMarginAmtPrintName]=@TotMarginAmtPrintName,[TotMarginAmtCol]=@TotMarginAmtCol,[TotMarginAmtSize]=@TotMarginAmtSize,[Weight]=@Weight,[WtPrintName]=@WtPrintName,[WtCol]=@WtCol,[WtPrintSize]=@WtPrintSize,[WtPrintStyle]=@WtPrintStyle,[UnitName]=@UnitName,[UnitNamePrintName]=@UnitNamePrintName,[UnitNameCol]=@UnitNameCol,[UnitStyle]=@UnitStyle," & _
                        "[ProdComp]=@ProdComp,[ProdCompPrintName]=@ProdCompPrintName,[ProdCompCol]=@ProdCompCol,[ProdCompPrintSize]=@ProdCompPrintSize,[dispertot]=@dispertot,[dispertotPrintName]=@dispertotPrintName,[dispertotCol]=@dispertotCol,[dispertotSize]=@dispertotSize,[Composition]=@Composition,[CompositionPrintName] =@CompositionPrintName,[CompositionCol]=@CompositionCol,[CompositionPrintsize]=@CompositionPrintsize," & _
                        "[Godown]=@Godown,[GodownPrintName]=@GodownPrintName,[GodownCol]=@GodownCol,[GodownPrintSize]=@GodownPrintSize," & _
                        "[salesman]=@salesman,[salesmanPrintName]=@salesmanPrintName,[salesmanCol]=@salesmanCol,[salesmanPrintsize]=@salesmanPrintsize Where [recordname]=@recordname"

        ' Both commands share G_con1, which must already be open, since this routine neither opens
        ' nor closes it. No transaction ties the two updates together, so one table can be updated
        ' while the other is not.
        UpdateCmd = New OleDbCommand(UpdateSQlAbove, G_con1)
        UpdateCmdExecute = New OleDbCommand(UpdateSQlMiddle, G_con1)
        ' Val turns the -1/0 flag back into a number through its string form. Numeric boxes also
        ' go through Val, which reads only the leading number: "12" gives 12, "7a" gives 7, and ""
        ' or "abc" give 0.
        UpdateCmd.Parameters.Add("@amountrate", OleDbType.Integer).Value = Val(distAmountRate)
        ' Trimming drops leading and trailing spaces before the name is stored; spaces inside the
        ' name are kept.
        UpdateCmd.Parameters.Add("@amountrateprint", OleDbType.VarChar).Value = TxtAmountRatePrintName.Text.Trim
        UpdateCmd.Parameters.Add("@amountratecol", OleDbType.Integer).Value = Val(TxtAmountRatePos.Text)
        UpdateCmd.Parameters.Add("@flatrate", OleDbType.Integer).Value = Val(distFlatRate)
        UpdateCmd.Parameters.Add("@flatrateprint", OleDbType.VarChar).Value = TxtFlatRatePrintName.Text.Trim
        UpdateCmd.Parameters.Add("@netsaleamount", OleDbType.Integer).Value = Val(distNetsaleAmount)

        UpdateCmd.Parameters.Add("@netsaleamountprint", OleDbType.VarChar).Value = TextNetSaleAmtPrintName.Text.Trim
        UpdateCmd.Parameters.Add("@netsaleamountcol", OleDbType.Integer).Value = Val(TextNetSaleAmtPos.Text)
        UpdateCmd.Parameters.Add("@Taxamount", OleDbType.Integer).Value = Val(distTaxAmount)
        UpdateCmd.Parameters.Add("@Taxamountprint", OleDbType.VarChar).Value = TextTaxAmountPrintName.Text.Trim
        UpdateCmd.Parameters.Add("@Taxamountcol", OleDbType.Integer).Value = Val(TextTaxAmountPos.Text)
        UpdateCmd.Parameters.Add("@interestdiscountbillprint", OleDbType.Integer).Value = Val(distInterestDiscountBill)
        UpdateCmd.Parameters.Add("@interestdiscountbillprintname", OleDbType.VarChar).Value = TextInterestDisBillPrintName.Text.Trim
        ' printmidstyle has no checkbox of its own and comes straight from TextPrintMidStyle
        ' through Val.
        UpdateCmd.Parameters.Add("@printmidstyle", OleDbType.Integer).Value = Val(TextPrintMidStyle.Text)
        UpdateCmd.Parameters.Add("@Short", OleDbType.Integer).Value = Val(distShort)
        UpdateCmd.Parameters.Add("@shortprint", OleDbType.VarChar).Value = TextShortPrintName.Text.Trim

        UpdateCmd.Parameters.Add("@shortcol", OleDbType.Integer).Value = Val(TextShortPos.Text)
        UpdateCmd.Parameters.Add("@cases", OleDbType.Integer).Value = Val(distCases)
        UpdateCmd.Parameters.Add("@casesprint", OleDbType.VarChar).Value = TextCasesPrintName.Text.Trim
        UpdateCmd.Parameters.Add("@casescol", OleDbType.Integer).Value = Val(TextCasesPos.Text)
        UpdateCmd.Parameters.Add("@PackInv", OleDbType.Integer).Value = Val(distPackInv)
        UpdateCmd.Parameters.Add("@PackInvPrint", OleDbType.VarChar).Value = TextPackInvPrintName.Text.Trim
        UpdateCmd.Parameters.Add("@PackInvCol", OleDbType.Integer).Value = Val(TextPackInvPos.Text)
        UpdateCmd.Parameters.Add("@privatemark", OleDbType.Integer).Value = Val(distPrivateMark)
        UpdateCmd.Parameters.Add("@privatemarkprint", OleDbType.VarChar).Value = TextPrivateMarkPrintName.Text.Trim
        UpdateCmd.Parameters.Add("@privatemarkcol", OleDbType.Integer).Value = Val(TextPrivateMarkPos.Text)
        UpdateCmd.Parameters.Add("@leakage", OleDbType.Integer).Value = Val(distLeakage)
        UpdateCmd.Parameters.Add("@leakageprint", OleDbType.VarChar).Value = TextLeakagePrintName.Text.Trim
        UpdateCmd.Parameters.Add("@leakagecol", OleDbType.Integer).Value = Val(TextLeakagePos.Text)
        ' These three settings have no paired checkbox; each is a plain number read with Val, so
        ' an empty box saves 0.
        UpdateCmd.Parameters.Add("@actualratescheme", OleDbType.Integer).Value = Val(TxtActualRateScheme.Text)
        UpdateCmd.Parameters.Add("@TaxTotalCol", OleDbType.Integer).Value = Val(TxtTaxTotalCol.Text)
        UpdateCmd.Parameters.Add("@netdiscvalue", OleDbType.Integer).Value = Val(TxtNetDiscValuePrint.Text)
        ' Added last to match the WHERE placeholder, which is the last one in UpdateSQlAbove.
        UpdateCmd.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' The affected-row count returned here is ignored, so a RecName with no matching row
        ' passes silently.
        UpdateCmd.ExecuteNonQuery()
        ' Disposes the first command only; the second was already built on the same connection and
        ' runs next.
        UpdateCmd.Dispose()

        ' Parameters for the second command start here and must follow the placeholder order of
        ' UpdateSQlMiddle.
        UpdateCmdExecute.Parameters.Add("@MrpTotal", OleDbType.Integer).Value = Val(distMrpTotal)
        UpdateCmdExecute.Parameters.Add("@MrpTotalPrint", OleDbType.VarChar).Value = TextMRPTotalPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@MrpTotalCol", OleDbType.Integer).Value = Val(TextMRPTotalPos.Text)
        ' MRP total size and style are stored as numbers through Val, so non-numeric text becomes
        ' 0.
        UpdateCmdExecute.Parameters.Add("@MrpTotalPrintSize", OleDbType.Integer).Value = Val(TextMRPTotalSize.Text)
        UpdateCmdExecute.Parameters.Add("@MrpTotalStyle", OleDbType.Integer).Value = Val(TextMRPTotalStyle.Text)
        UpdateCmdExecute.Parameters.Add("@NetAmountStyle", OleDbType.Integer).Value = Val(TextNetSaleAmtStyle.Text)
        UpdateCmdExecute.Parameters.Add("@TRateAmount", OleDbType.Integer).Value = Val(distTRateAmount)
        UpdateCmdExecute.Parameters.Add("@TRateAmountPrint", OleDbType.VarChar).Value = TextTRateAmountPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@TRateAmountCol", OleDbType.Integer).Value = Val(TextTRateAmountPos.Text)
        UpdateCmdExecute.Parameters.Add("@TRateAmountPrintSize", OleDbType.Integer).Value = Val(TextTRateAmountSize.Text)

        ' The free-amount group is bound in the same order as its columns: flag, print name,
        ' column, size, then type.
        UpdateCmdExecute.Parameters.Add("@FreeAmt", OleDbType.Integer).Value = Val(distFreeAmt)
        UpdateCmdExecute.Parameters.Add("@FreeAmtPrint", OleDbType.VarChar).Value = TextFreeAmtPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@FreeAmtCol", OleDbType.Integer).Value = Val(TextFreeAmtPos.Text)
        UpdateCmdExecute.Parameters.Add("@FreeAmtPrintSize", OleDbType.Integer).Value = Val(TextFreeAmtSize.Text)
        ' The FreeAmtType column receives the number typed in TextFreeAmtStyle.
        UpdateCmdExecute.Parameters.Add("@FreeAmtType", OleDbType.Integer).Value = Val(TextFreeAmtStyle.Text)
        UpdateCmdExecute.Parameters.Add("@MarginAmt", OleDbType.Integer).Value = Val(distMarginAmt)
        UpdateCmdExecute.Parameters.Add("@MarginAmtPrintName", OleDbType.VarChar).Value = TextMarginAmtPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@MarginAmtCol", OleDbType.Integer).Value = Val(TextMarginAmtPos.Text)
        UpdateCmdExecute.Parameters.Add("@MarginAmtSize", OleDbType.Integer).Value = Val(TextMarginAmtSize.Text)
        UpdateCmdExecute.Parameters.Add("@MarginAmtStyle", OleDbType.Integer).Value = Val(TextMarginAmtStyle.Text)
        UpdateCmdExecute.Parameters.Add("@TotMarginAmt", OleDbType.Integer).Value = Val(distTotMarginAmt)
        UpdateCmdExecute.Parameters.Add("@TotMarginAmtPrintName", OleDbType.VarChar).Value = TextTotMarginAmtPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@TotMarginAmtCol", OleDbType.Integer).Value = Val(TextTotMarginAmtPos.Text)
        UpdateCmdExecute.Parameters.Add("@TotMarginAmtSize", OleDbType.Integer).Value = Val(TextTotMarginAmtSize.Text)
        ' The weight group sends flag, print name, column, size and style in that order.
        UpdateCmdExecute.Parameters.Add("@Weight", OleDbType.Integer).Value = Val(distWt)
        UpdateCmdExecute.Parameters.Add("@WtPrintName", OleDbType.VarChar).Value = TextWeightPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@WtCol", OleDbType.Integer).Value = Val(TextWeightPos.Text)
        UpdateCmdExecute.Parameters.Add("@WtPrintSize", OleDbType.Integer).Value = Val(TextWeightSize.Text)
        UpdateCmdExecute.Parameters.Add("@WtPrintStyle", OleDbType.Integer).Value = Val(TextWeightStyle.Text)
        ' The UnitName column receives the checkbox flag as an integer, not a name; the unit's
        ' print name goes to UnitNamePrintName.
        UpdateCmdExecute.Parameters.Add("@UnitName", OleDbType.Integer).Value = Val(distUnit)
        UpdateCmdExecute.Parameters.Add("@UnitNamePrintName", OleDbType.VarChar).Value = TxtUnitPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@UnitNameCol", OleDbType.Integer).Value = Val(TxtUnitPos.Text)
        UpdateCmdExecute.Parameters.Add("@UnitStyle", OleDbType.Integer).Value = Val(TxtUnitStyle.Text)
        UpdateCmdExecute.Parameters.Add("@ProdComp", OleDbType.Integer).Value = Val(distProductComposition)
        UpdateCmdExecute.Parameters.Add("@ProdCompPrintName", OleDbType.VarChar).Value = TextProdCompPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@ProdCompCol", OleDbType.Integer).Value = Val(TextProdCompPos.Text)
        UpdateCmdExecute.Parameters.Add("@ProdCompPrintSize", OleDbType.Integer).Value = Val(TextProdCompSize.Text)
        ' The dispertot group has a size but no style, matching its four columns in the SQL.
        UpdateCmdExecute.Parameters.Add("@dispertot", OleDbType.Integer).Value = Val(distDisPerTot)
        UpdateCmdExecute.Parameters.Add("@dispertotPrintName", OleDbType.VarChar).Value = TextdispertotPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@dispertotCol", OleDbType.Integer).Value = Val(TextdispertotPos.Text)
        UpdateCmdExecute.Parameters.Add("@dispertotSize", OleDbType.Integer).Value = Val(TextdispertotSize.Text)
        UpdateCmdExecute.Parameters.Add("@Composition", OleDbType.Integer).Value = Val(distComposition)
        UpdateCmdExecute.Parameters.Add("@CompositionPrintName", OleDbType.VarChar).Value = TextCompositionPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@CompositionCol", OleDbType.Integer).Value = Val(TextCompositionPos.Text)
        UpdateCmdExecute.Parameters.Add("@CompositionPrintsize", OleDbType.Integer).Value = Val(TextCompositionSize.Text)
        ' Godown has four values (flag, name, column, size), and the salesman block below follows
        ' the same pattern.
        UpdateCmdExecute.Parameters.Add("@Godown", OleDbType.Integer).Value = Val(distGodown)
        UpdateCmdExecute.Parameters.Add("@GodownPrintName", OleDbType.VarChar).Value = TextGodownPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@GodownCol", OleDbType.Integer).Value = Val(TextGodownPos.Text)
        UpdateCmdExecute.Parameters.Add("@GodownPrintSize", OleDbType.Integer).Value = Val(TextGodownSize.Text)

        UpdateCmdExecute.Parameters.Add("@salesman", OleDbType.Integer).Value = Val(distSalesMan)
        UpdateCmdExecute.Parameters.Add("@salesmanPrintName", OleDbType.VarChar).Value = TxtSalesManPrintName.Text.Trim
        UpdateCmdExecute.Parameters.Add("@salesmanCol", OleDbType.Integer).Value = Val(TxtSalesManPos.Text)
        UpdateCmdExecute.Parameters.Add("@salesmanPrintsize", OleDbType.Integer).Value = Val(TxtSalesManSize.Text)
        ' The same RecName is used again, so both tables are updated for the same record; it is
        ' added last because the WHERE clause ends the statement.
        UpdateCmdExecute.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' This still runs when the first update failed, because the handler resumes past errors.
        UpdateCmdExecute.ExecuteNonQuery()
        ' Releases the second command; the shared connection stays open for other callers.
        UpdateCmdExecute.Dispose()

        ' Stops normal flow from falling into the handler, where Resume with no active error would
        ' raise an error of its own.
        Exit Function
RkAdderr:
        ' Resumes at the statement after each failing one, so several failures in a row are each
        ' skipped in turn and the function still reaches Exit Function.
        Resume Next
    End Function

End Class
