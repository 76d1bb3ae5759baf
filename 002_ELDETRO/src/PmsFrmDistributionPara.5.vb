' Saves the bill layout settings shown on the form into the database row whose recordname the
' caller passes in. RK_BillMiddle1Add writes the body-line column settings through two
' parameterized UPDATE statements, one on distributionparameter and one on distributionpara.
' RK_BillFooterAdd writes the footer settings to distributionparameter. Each check box is stored
' as -1 or 0, and each numeric text box goes through Val. Both functions use the shared connection
' G_con1, and both resume after any error, so a failing statement is skipped and the rest still
' run.
Imports pmssql
Imports System.Data.OleDb
Imports PMSWNET.KbModCommonForAll
Imports PMSWNET.PmsConversionClass
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the body-line column settings for the record named RecName. It first reads every check
    ''' box into a local -1/0 flag. It then binds those flags, plus the text boxes' print names,
    ''' columns, sizes, alignments and styles, into two UPDATE commands, running the
    ''' distributionparameter update before the distributionpara update. Both statements filter on
    ''' recordname = RecName, so an unknown name updates no rows and nothing is inserted. The
    ''' function never assigns a return value.
    ''' </summary>
    Public Function RK_BillMiddle1Add(ByVal RecName As String)

        ' Any runtime error jumps to convert_Error, which resumes at the statement after the
        ' failing one. A bad parameter or a failed ExecuteNonQuery is therefore passed over, the
        ' remaining statements still run, and the caller sees no exception.
        On Error GoTo convert_Error

        Dim strsql As String = String.Empty
        Dim strSql1 As String = String.Empty
        Dim pcmd As OleDbCommand = New OleDbCommand()
        Dim pcmd1 As OleDbCommand = New OleDbCommand()

        ' Each flag below mirrors one check box: -1 when checked, 0 when not, which are the values
        ' VB gives True and False as integers. Every flag starts at 0 and is then set explicitly
        ' by the If blocks that follow.
        Dim Sno As Integer = 0
        Dim Product As Integer = 0
        Dim ProductCode As Integer = 0
        Dim Mfg As Integer = 0
        Dim Pack As Integer = 0
        Dim batch As Integer = 0
        Dim BatchToPrint As Integer = 0
        Dim qty As Integer
        Dim free As Integer = 0
        Dim PackQty As Integer = 0
        Dim mfgdate As Integer = 0
        Dim expdate As Integer = 0
        Dim mrp As Integer = 0
        Dim salerate As Integer = 0
        Dim traderate As Integer = 0
        Dim taxrate As Integer = 0
        Dim netsalerate As Integer = 0
        Dim product_hsn As Integer = 0
        Dim rpl As Integer = 0
        Dim pieceqty As Integer = 0
        Dim totqty As Integer = 0
        Dim rack As Integer = 0
        Dim exptoprint As Integer = 0
        Dim InstRate As Integer = 0
        Dim CaseRate As Integer = 0

        If ChkboxSerialNo.Checked = True Then
            Sno = -1
        Else
            Sno = 0
        End If

        If ChkboxProductName.Checked = True Then
            Product = -1
        Else
            Product = 0
        End If

        If ChkboxProductCode.Checked = True Then
            ProductCode = -1
        Else
            ProductCode = 0
        End If

        If ChkboxMfg.Checked = True Then
            Mfg = -1
        Else
            Mfg = 0
        End If

        If ChkboxPacking.Checked = True Then
            Pack = -1
        Else
            Pack = 0
        End If

        If ChkboxBatchNo.Checked = True Then
            batch = -1
        Else
            batch = 0
        End If
        If ChkboxBatchtoPrint.Checked = True Then
            BatchToPrint = -1
        Else
            BatchToPrint = 0
        End If
        If ChkboxQuantity.Checked = True Then
            qty = -1
        Else
            qty = 0
        End If

        If ChkboxFree.Checked = True Then
            free = -1
        Else
            free = 0
        End If

        If ChkboxPackQty.Checked = True Then
            PackQty = -1
        Else
            PackQty = 0
        End If

        If ChkboxMfgDate.Checked = True Then
            mfgdate = -1
        Else
            mfgdate = 0
        End If

        If ChkboxExpDate.Checked = True Then
            expdate = -1
        Else
            expdate = 0
        End If

        If ChkboxMrp.Checked = True Then
            mrp = -1
        Else
            mrp = 0
        End If

        If ChkboxSaleRate.Checked = True Then
            salerate = -1
        Else
            salerate = 0
        End If

        If ChkboxTradeRate.Checked = True Then
            traderate = -1
        Else
            traderate = 0
        End If

        If ChkboxTaxRate.Checked = True Then
            taxrate = -1
        Else
            taxrate = 0
        End If


        If ChkNetSaleRate.Checked = True Then
            netsalerate = -1
        Else
            netsalerate = 0
        End If

        ' The flags product_hsn, rpl, pieceqty, totqty, rack, exptoprint, InstRate and CaseRate
        ' are bound to the second statement on distributionpara. All earlier flags go to the first
        ' statement on distributionparameter.
        If ChkProductHsn.Checked = True Then
            product_hsn = -1
        Else
            product_hsn = 0
        End If

        If ChkboxRpl.Checked = True Then
            rpl = -1
        Else
            rpl = 0
        End If

        If ChkPieceQty.Checked = True Then
            pieceqty = -1
        Else
            pieceqty = 0
        End If

        If ChkboxTotQty.Checked = True Then
            totqty = -1
        Else
            totqty = 0
        End If

        If ChkboxRack.Checked = True Then
            rack = -1
        Else
            rack = 0
        End If
        If Chkboxexptoprint.Checked = True Then
            exptoprint = -1
        Else
            exptoprint = 0
        End If

        If ChkboxInterestRate.Checked = True Then
            InstRate = -1
        Else
            InstRate = 0
        End If

        If ChkCaseRate.Checked = True Then
            CaseRate = -1
        Else
            CaseRate = 0
        End If

        ' The first statement covers, for each item, a show flag, a print name and a column, plus
        ' a size, alignment or style where that item has one, ending with QtyFreeLot and
        ' batchprintsize. Its placeholders appear in exactly the order the parameters are added
        ' below. That order matters because OleDbCommand binds parameters by position, not by
        ' name.
        strsql = "Update distributionparameter Set Sno=@Sno,Snoprint=@Snoprint,Snocol=@Snocol,Product=@Product,Productprint=@Productprint,Productcol=@Productcol,Productprintsize=@Productprintsize,ProductCode=@ProductCode,ProductCodeprint=@ProductCodeprint,ProductCodecol=@ProductCodecol,ProductCodeprintsize=@ProductCodeprintsize,ProductCodeAlign=@ProductCodeAlign,Mfg=@Mfg,mfgprint=@mfgprint,mfgcol=@mfgcol,mfgprintsize=@mfgprintsize,pack=@pack,packingprint=@packingprint,packcol=@packcol,packprintsize=@packprintsize,batch=@batch,batchprint=@batchprint,batchcol=@batchcol,BatchToPrint=@BatchToPrint,BatchToPrintName=@BatchToPrintName,BatchToPrintCol=@BatchToPrintCol,BatchToPrintNameSize=@BatchToPrintNameSize,BatchToPrintAlign=@BatchToPrintAlign,qty=@qty,qtyprint=@qtyprint,qtycol=@qtycol,qtyalign=@qtyalign,free=@free,freeprint=@freeprint,freecol=@freecol,PackQty=@PackQty,PackQtyPrint=@PackQtyPrint,PackQtyCol=@PackQtyCol,PackQtyPrintSize=@PackQtyPrintSize,PackQtyAlign=@PackQtyAlign,mfgdate=@mfgdate,mfgdateprint=@mfgdateprint,mfgdatecol=@mfgdatecol,expdate=@expdate,expdateprint=@expdateprint,expdatecol=@expdatecol,mrp=@mrp,mrpprint=@mrpprint,mrpcol=@mrpcol,salerate=@salerate,salerateprint=@salerateprint,saleratecol=@saleratecol,traderate=@traderate,traderateprint=@traderateprint,traderatecol=@traderatecol,taxrate=@taxrate,taxrateprint=@taxrateprint,taxratecol=@taxratecol,TaxPrintSize=@TaxPrintSize,TaxAlign=@TaxAlign,netsalerate=@netsalerate,netsalerateprint=@netsalerateprint,netsaleratecol=@netsaleratecol,QtyFreeLot=@QtyFreeLot,batchprintsize = @batchprintsize Where recordname=@recordname"


        ' The second statement holds the remaining items. It also holds extra style, size and
        ' alignment fields for items whose flags live in the first table: product code style, mfg
        ' style, MRP style, sale and trade rate size, alignment and style, and net rate style. Its
        ' WHERE placeholder is again last, matching the last parameter added to pcmd1.
        strSql1 = "Update distributionpara Set ProductCodestyle=@ProductCodestyle,PRODUCT_HSN=@PRODUCT_HSN,PRODUCT_HSN_PRINTNAME=@PRODUCT_HSN_PRINTNAME,PRODUCT_HSN_COL=@PRODUCT_HSN_COL,PRODUCT_HSN_PRINTSIZE=@PRODUCT_HSN_PRINTSIZE,mfgPrintstyle=@mfgPrintstyle,RplQty=@RplQty,RplQtyPrint=@RplQtyPrint,RplQtyCol=@RplQtyCol,RplQtyPrintSize=@RplQtyPrintSize,RplQtyAlign=@RplQtyAlign,PieceQty=@PieceQty,PieceQtyPrintName=@PieceQtyPrintName,PieceQtyCol=@PieceQtyCol,PieceQtyStyle=@PieceQtyStyle,TotQty=@TotQty,TotQtyPrint=@TotQtyPrint,TotQtyCol=@TotQtyCol,Rack=@Rack,RackPrintName=@RackPrintName,RackCol=@RackCol,RackPrintSize=@RackPrintSize,exptoprint=@exptoprint,exptoprintname=@exptoprintname,exptoprintcol=@exptoprintcol,mrpstyle=@mrpstyle,salerateprintsize=@salerateprintsize,salerateAlign=@salerateAlign,saleratestyle=@saleratestyle,traderateprintsize=@traderateprintsize,traderateAlign=@traderateAlign,traderatestyle=@traderatestyle,InstRate=@InstRate,InstRatePrint=@InstRatePrint,InstRateCol=@InstRateCol,InstRatePrintSize=@InstRatePrintSize,CaseRate=@CaseRate,CaseRatePrintName=@CaseRatePrintName,CaseRateCol=@CaseRateCol,CaseRateStyle=@CaseRateStyle,NetRateStyle=@NetRateStyle Where recordname=@recordname"
        ' Both commands use the shared connection G_con1, which must already be open because this
        ' function neither opens nor closes it. The two updates run separately with no
        ' transaction, so if the second fails, the row changed by the first stays updated.
        pcmd = New OleDbCommand(strsql, G_con1)
        pcmd1 = New OleDbCommand(strSql1, G_con1)
        ' Val turns the -1/0 flag into a Double, which the Integer parameter stores back as -1 or
        ' 0. For example, with ChkboxSerialNo checked, Sno = -1 and @Sno receives -1.
        pcmd.Parameters.Add("@Sno", OleDbType.Integer).Value = Val(Sno)
        pcmd.Parameters.Add("@Snoprint", OleDbType.VarChar).Value = TextSlNoPrintName.Text.Trim()
        ' Val reads the leading number from the text and ignores the rest. So "12" and "12 mm"
        ' both store 12, while an empty or non-numeric box stores 0 instead of raising an error.
        pcmd.Parameters.Add("@Snocol", OleDbType.Integer).Value = Val(TextSlNoPos.Text)
        pcmd.Parameters.Add("@Product", OleDbType.Integer).Value = Val(Product)
        pcmd.Parameters.Add("@Productprint", OleDbType.VarChar).Value = TextProductPrintName.Text.Trim()
        pcmd.Parameters.Add("@Productcol", OleDbType.Integer).Value = Val(TextProductNamePos.Text)
        pcmd.Parameters.Add("@Productprintsize", OleDbType.Integer).Value = Val(TextProductNameSize.Text)
        pcmd.Parameters.Add("@ProductCode", OleDbType.Integer).Value = Val(ProductCode)
        pcmd.Parameters.Add("@ProductCodeprint", OleDbType.VarChar).Value = TextProductCodePrintName.Text.Trim()
        pcmd.Parameters.Add("@ProductCodecol", OleDbType.Integer).Value = Val(TextProductCodePos.Text)
        pcmd.Parameters.Add("@ProductCodeprintsize", OleDbType.Integer).Value = Val(TextProductCodeSize.Text)
        pcmd.Parameters.Add("@ProductCodeAlign", OleDbType.VarChar).Value = TextProductCodeAlign.Text.Trim()
        pcmd.Parameters.Add("@Mfg", OleDbType.Integer).Value = Val(Mfg)
        pcmd.Parameters.Add("@mfgprint", OleDbType.VarChar).Value = TextMfgPrintName.Text.Trim()
        pcmd.Parameters.Add("@mfgcol", OleDbType.Integer).Value = Val(TextMfgPos.Text)
        pcmd.Parameters.Add("@mfgprintsize", OleDbType.Integer).Value = Val(TextMfgSize.Text)
        pcmd.Parameters.Add("@pack", OleDbType.Integer).Value = Val(Pack)
        pcmd.Parameters.Add("@packingprint", OleDbType.VarChar).Value = TextPackingPrintName.Text.Trim()
        pcmd.Parameters.Add("@packcol", OleDbType.Integer).Value = Val(TextPackingPos.Text)
        pcmd.Parameters.Add("@packprintsize", OleDbType.Integer).Value = Val(TextPackingSize.Text)
        pcmd.Parameters.Add("@batch", OleDbType.Integer).Value = Val(batch)
        pcmd.Parameters.Add("@batchprint", OleDbType.VarChar).Value = TextBatchNoPrintName.Text.Trim()
        pcmd.Parameters.Add("@batchcol", OleDbType.Integer).Value = Val(TextBatchNoPos.Text)
        pcmd.Parameters.Add("@BatchToPrint", OleDbType.Integer).Value = Val(BatchToPrint)
        pcmd.Parameters.Add("@BatchToPrintName", OleDbType.VarChar).Value = TextBatchtoPrintPrintName.Text.Trim()
        pcmd.Parameters.Add("@BatchToPrintCol", OleDbType.Integer).Value = Val(TextBatchtoPrintPos.Text)
        pcmd.Parameters.Add("@BatchToPrintNameSize", OleDbType.Integer).Value = Val(TextBatchtoPrintSize.Text)
        ' A blank alignment box is filled with "L" on the form itself before it is read, so both
        ' the saved value and what the user sees become "L". The other alignment boxes get no such
        ' default and save whatever text they hold.
        If TextBatchtoPrintAlign.Text.Trim() = "" Then TextBatchtoPrintAlign.Text = "L"
        pcmd.Parameters.Add("@BatchToPrintAlign", OleDbType.VarChar).Value = TextBatchtoPrintAlign.Text.Trim()
        pcmd.Parameters.Add("@qty", OleDbType.Integer).Value = Val(qty)
        pcmd.Parameters.Add("@qtyprint", OleDbType.VarChar).Value = TextQuantityPrintName.Text.Trim()
        pcmd.Parameters.Add("@qtycol", OleDbType.Integer).Value = Val(TextQuantityPos.Text)
        pcmd.Parameters.Add("@qtyalign", OleDbType.VarChar).Value = TextQuantityAlign.Text
        pcmd.Parameters.Add("@free", OleDbType.Integer).Value = Val(free)
        pcmd.Parameters.Add("@freeprint", OleDbType.VarChar).Value = TextFreePrintName.Text.Trim()
        pcmd.Parameters.Add("@freecol", OleDbType.Integer).Value = Val(TextFreePos.Text)
        pcmd.Parameters.Add("@PackQty", OleDbType.Integer).Value = Val(PackQty)
        pcmd.Parameters.Add("@PackQtyPrint", OleDbType.VarChar).Value = TextPackQtyPrintName.Text.Trim()
        pcmd.Parameters.Add("@PackQtyCol", OleDbType.Integer).Value = Val(TextPackQtyPos.Text)
        pcmd.Parameters.Add("@PackQtyPrintSize", OleDbType.Integer).Value = Val(TextPackQtySize.Text)
        pcmd.Parameters.Add("@PackQtyAlign", OleDbType.VarChar).Value = TextPackQtyAlign.Text
        pcmd.Parameters.Add("@mfgdate", OleDbType.Integer).Value = Val(mfgdate)
        pcmd.Parameters.Add("@mfgdateprint", OleDbType.VarChar).Value = TextMfgDatePrintName.Text.Trim()
        pcmd.Parameters.Add("@mfgdatecol", OleDbType.Integer).Value = Val(TextMfgDatePos.Text)
        pcmd.Parameters.Add("@expdate", OleDbType.Integer).Value = Val(expdate)
        pcmd.Parameters.Add("@expdateprint", OleDbType.VarChar).Value = TextExpDatePrintName.Text.Trim()
        pcmd.Parameters.Add("@expdatecol", OleDbType.Integer).Value = Val(TextExpDatePos.Text)
        pcmd.Parameters.Add("@mrp", OleDbType.Integer).Value = Val(mrp)
        pcmd.Parameters.Add("@mrpprint", OleDbType.VarChar).Value = TextMrpPrintName.Text.Trim()
        pcmd.Parameters.Add("@mrpcol", OleDbType.Integer).Value = Val(TextMrpPos.Text)
        pcmd.Parameters.Add("@salerate", OleDbType.Integer).Value = Val(salerate)
        pcmd.Parameters.Add("@salerateprint", OleDbType.VarChar).Value = TextSaleRatePrintName.Text.Trim()
        pcmd.Parameters.Add("@saleratecol", OleDbType.Integer).Value = Val(TextSaleRatePos.Text)
        pcmd.Parameters.Add("@traderate", OleDbType.Integer).Value = Val(traderate)
        pcmd.Parameters.Add("@traderateprint", OleDbType.VarChar).Value = TextTradeRatePrintName.Text
        pcmd.Parameters.Add("@traderatecol", OleDbType.Integer).Value = Val(TextTradeRatePos.Text)
        pcmd.Parameters.Add("@taxrate", OleDbType.Integer).Value = Val(taxrate)
        pcmd.Parameters.Add("@taxrateprint", OleDbType.VarChar).Value = TextTaxRatePrintName.Text
        pcmd.Parameters.Add("@taxratecol", OleDbType.Integer).Value = Val(TextTaxRatePos.Text)
        pcmd.Parameters.Add("@TaxPrintSize", OleDbType.Integer).Value = Val(TextTaxRateSize.Text)
        pcmd.Parameters.Add("@TaxAlign", OleDbType.VarChar).Value = TextTaxRateAlign.Text
        pcmd.Parameters.Add("@netsalerate", OleDbType.Integer).Value = Val(netsalerate)
        pcmd.Parameters.Add("@netsalerateprint", OleDbType.VarChar).Value = TxtNetSaleRatePrintName.Text.Trim()
        pcmd.Parameters.Add("@netsaleratecol", OleDbType.Integer).Value = Val(TxtNetSaleRatePos.Text)
        ' QtyFreeLot has no matching check box, so only its text value is stored, read through Val
        ' like the column positions.
        pcmd.Parameters.Add("@QtyFreeLot", OleDbType.Integer).Value = Val(TextQtyFreeLot.Text)
        pcmd.Parameters.Add("@batchprintsize", OleDbType.VarChar).Value = Val(TextBatchNoSize.Text)
        ' RecName is bound last because the WHERE clause holds the last placeholder in strsql.
        ' Adding it earlier would shift each later value into the wrong column.
        pcmd.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        pcmd.ExecuteNonQuery()
        ' pcmd is disposed before pcmd1 is filled. pcmd1 is a separate command on the same
        ' connection, so the second update does not depend on the first command object.
        pcmd.Dispose()

        ' Parameters for distributionpara start here and follow the order of strSql1's SET list
        ' exactly, for the same positional-binding reason as the first command.
        pcmd1.Parameters.Add("@ProductCodestyle", OleDbType.Integer).Value = Val(TextProductCodeStyle.Text)
        pcmd1.Parameters.Add("@PRODUCT_HSN", OleDbType.Integer).Value = Val(product_hsn)
        pcmd1.Parameters.Add("@PRODUCT_HSN_PRINTNAME", OleDbType.VarChar).Value = TxtProductHsnPrintName.Text.Trim()
        pcmd1.Parameters.Add("@PRODUCT_HSN_COL", OleDbType.Integer).Value = Val(TxtProductHsnPos.Text)
        pcmd1.Parameters.Add("@PRODUCT_HSN_PRINTSIZE", OleDbType.Integer).Value = Val(TxtProductHsnSize.Text)
        pcmd1.Parameters.Add("@mfgPrintstyle", OleDbType.Integer).Value = Val(TextMfgStyle.Text)
        pcmd1.Parameters.Add("@RplQty", OleDbType.Integer).Value = Val(rpl)
        pcmd1.Parameters.Add("@RplQtyPrint", OleDbType.VarChar).Value = TextRplPrintName.Text.Trim()
        pcmd1.Parameters.Add("@RplQtyCol", OleDbType.Integer).Value = Val(TextRplPos.Text)
        pcmd1.Parameters.Add("@RplQtyPrintSize", OleDbType.Integer).Value = Val(TextRplSize.Text)
        pcmd1.Parameters.Add("@RplQtyAlign", OleDbType.VarChar).Value = TextRplAlign.Text
        pcmd1.Parameters.Add("@PieceQty", OleDbType.Integer).Value = Val(pieceqty)
        pcmd1.Parameters.Add("@PieceQtyPrintName", OleDbType.VarChar).Value = TxtPieceQtyPrintName.Text.Trim()
        pcmd1.Parameters.Add("@PieceQtyCol", OleDbType.Integer).Value = Val(TxtPieceQtyPos.Text)
        pcmd1.Parameters.Add("@PieceQtyStyle", OleDbType.Integer).Value = Val(TxtPieceQtyStyle.Text)

        pcmd1.Parameters.Add("@TotQty", OleDbType.Integer).Value = Val(totqty)
        pcmd1.Parameters.Add("@TotQtyPrint", OleDbType.VarChar).Value = TextTotQtyPrintName.Text.Trim()
        pcmd1.Parameters.Add("@TotQtyCol", OleDbType.Integer).Value = Val(TextTotQtyPos.Text)
        pcmd1.Parameters.Add("@Rack", OleDbType.Integer).Value = Val(rack)
        pcmd1.Parameters.Add("@RackPrintName", OleDbType.VarChar).Value = TextRackPrintName.Text.Trim()
        pcmd1.Parameters.Add("@RackCol", OleDbType.Integer).Value = Val(TextRackPos.Text)
        pcmd1.Parameters.Add("@RackPrintSize", OleDbType.Integer).Value = Val(TextRackSize.Text)
        pcmd1.Parameters.Add("@exptoprint", OleDbType.Integer).Value = Val(exptoprint)
        pcmd1.Parameters.Add("@exptoprintname", OleDbType.VarChar).Value = TextexptoprintPrintName.Text.Trim()
        pcmd1.Parameters.Add("@exptoprintcol", OleDbType.Integer).Value = Val(TextexptoprintPos.Text)
        pcmd1.Parameters.Add("@mrpstyle", OleDbType.Integer).Value = Val(TextMrpStyle.Text)
        pcmd1.Parameters.Add("@salerateprintsize", OleDbType.Integer).Value = Val(TextSaleRateSize.Text)
        pcmd1.Parameters.Add("@salerateAlign", OleDbType.VarChar).Value = TextSaleRateAlign.Text
        pcmd1.Parameters.Add("@saleratestyle", OleDbType.Integer).Value = Val(TextSaleRateStyle.Text)
        pcmd1.Parameters.Add("@traderateprintsize", OleDbType.Integer).Value = Val(TextTradeRateSize.Text)
        pcmd1.Parameters.Add("@traderateAlign", OleDbType.VarChar).Value = TextTradeRateAlign.Text.Trim()
        pcmd1.Parameters.Add("@traderatestyle", OleDbType.Integer).Value = Val(TextTradeRateStyle.Text)
        pcmd1.Parameters.Add("@InstRate", OleDbType.Integer).Value = Val(InstRate)
        pcmd1.Parameters.Add("@InstRatePrint", OleDbType.VarChar).Value = TextInterestRatePrintName.Text.Trim()
        pcmd1.Parameters.Add("@InstRateCol", OleDbType.Integer).Value = Val(TextInterestRatePos.Text)
        pcmd1.Parameters.Add("@InstRatePrintSize", OleDbType.Integer).Value = Val(TextInterestRateSize.Text)
        pcmd1.Parameters.Add("@CaseRate", OleDbType.Integer).Value = Val(CaseRate)
        pcmd1.Parameters.Add("@CaseRatePrintName", OleDbType.VarChar).Value = TxtCaseRatePrintName.Text.Trim()
        pcmd1.Parameters.Add("@CaseRateCol", OleDbType.Integer).Value = Val(TxtCaseRatePos.Text)
        pcmd1.Parameters.Add("@CaseRateStyle", OleDbType.Integer).Value = Val(TxtCaseRateStyle.Text)
        pcmd1.Parameters.Add("@NetRateStyle", OleDbType.Integer).Value = Val(TxtNetSaleRateStyle.Text)
        pcmd1.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' Runs the second update against the same recordname, after the first has already executed
        ' or been skipped by the error handler.
        pcmd1.ExecuteNonQuery()
        pcmd1.Dispose()
        ' Exit Function keeps the normal path from falling through into the error label below.
        Exit Function

' Resume Next returns to the statement after the one that raised the error. So even a failed
' ExecuteNonQuery is followed by Dispose and the remaining parameter and update steps.
convert_Error:
        Resume Next
    End Function


    ''' <summary>
    ''' Saves the custom footer settings for the record named RecName into distributionparameter: an
    ''' on/off flag, a print size and the footer text. As with the body-line save, an unmatched
    ''' RecName updates nothing, and the function sets no return value.
    ''' </summary>
    Public Function RK_BillFooterAdd(ByVal RecName As String)

        ' Errors resume at the next statement through the handler at the end, so a failed update
        ' is passed over without notice to the caller.
        On Error GoTo convert_Error

        Dim strsql As String = String.Empty
        Dim pcmd As OleDbCommand = New OleDbCommand()

        ' The flag becomes -1 when ChkboxCustomFooter is checked and 0 otherwise. For example,
        ' checked gives @customfooter = -1.
        Dim customfooter As Integer = 0

        If ChkboxCustomFooter.Checked = True Then
            customfooter = -1
        Else
            customfooter = 0
        End If

        ' Parameters are added in the order customfooter, FooterSize, footerline, recordname,
        ' matching the placeholders, because OleDb binds them by position.
        strsql = "Update distributionparameter Set customfooter=@customfooter,FooterSize=@FooterSize,footerline=@footerline Where recordname=@recordname"
        pcmd = New OleDbCommand(strsql, G_con1)
        pcmd.Parameters.Add("@customfooter", OleDbType.Integer).Value = Val(customfooter)
        pcmd.Parameters.Add("@FooterSize", OleDbType.Integer).Value = Val(TextFooterSize.Text)
        ' A blank or whitespace-only footer is stored as a single space, so the column never
        ' receives an empty string. Any other text is stored untrimmed, keeping its leading and
        ' trailing spaces.
        If TextFooterLine.Text.Trim() = "" Then
            pcmd.Parameters.Add("@footerline", OleDbType.VarChar).Value = " "
        Else
            pcmd.Parameters.Add("@footerline", OleDbType.VarChar).Value = TextFooterLine.Text
        End If
        pcmd.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        pcmd.ExecuteNonQuery()
        pcmd.Dispose()
        Exit Function

convert_Error:
        Resume Next
    End Function


End Class
