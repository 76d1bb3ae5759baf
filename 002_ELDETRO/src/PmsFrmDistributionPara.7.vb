' Copies the print-layout settings entered on this form into two database tables,
' distributionparameter and distributionpara, for one record that the caller names. Each of the
' three methods reads the form's check boxes and text boxes, turns them into parameter values and
' runs one or two UPDATE statements on the shared connection G_Con1, matching rows by recordname.
' Check boxes are stored as -1 or 0, captions as trimmed text, and positions or sizes as numbers
' parsed by Val. The methods share no state besides the controls and the connection, so they can
' be called in any order, but the connection must already be open. Inside each method, a failing
' statement is skipped and the error is not reported to the caller.
Imports System.Data.OleDb
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Saves the discount and tax column settings. Four discount groups go to
    ''' distributionparameter. The CGST, SGST, IGST, cess, specific cess, taxable amount, trade
    ''' discount amount, third and fourth discount, quantity discount and net discount groups go to
    ''' distributionpara. Each group is an enabled flag, a print caption and a column position, and
    ''' some groups also have a print size. RecName picks the row in both tables. If no row has that
    ''' name, both updates change nothing and nothing signals it.
    ''' </summary>
    Public Function RK_BillMiddle3Add(ByVal RecName As String)
        ' With this handler, a failing statement jumps to ErrPart, and its Resume Next continues
        ' at the statement after the one that failed. So a failed first UPDATE still lets the
        ' second one run, and the caller never sees the error.
        On Error GoTo ErrPart
        Dim StrUpdate As String = String.Empty
        Dim StrUpdatePara As String = String.Empty

        Dim CmdUpdate As New OleDbCommand
        Dim CmdUpdatePara As New OleDbCommand
        ' Each flag holds -1 when its check box is ticked and 0 otherwise, the same integers
        ' Visual Basic uses for True and False, so the columns receive the usual yes/no encoding.
        Dim chkDiscountRateVal As Integer = 0
        Dim chkdiscountamount As Integer = 0
        Dim chkTradedISCOUNT As Integer = 0
        Dim chkDiscountRS As Integer = 0
        Dim chkCGSTTaxPerVal As Integer = 0
        Dim chkCGSTTaxAmt As Integer = 0
        Dim chkSGSTTaxPerVal As Integer = 0
        Dim chkSGSTTaxAmt As Integer = 0
        Dim chkIGSTTaxPerVal As Integer = 0
        Dim chkIGSTTaxAmt As Integer = 0
        Dim chkCessTaxPerVal As Integer = 0
        Dim chkCessTaxAmt As Integer = 0
        Dim chkSpecificCessTaxPerVal As Integer = 0
        Dim chkSpecificCessTaxAmt As Integer = 0
        Dim chkTaxableAmtVal As Integer = 0
        Dim chkTradedisAmt As Integer = 0
        Dim ChkDis3Per As Integer = 0
        Dim ChkDis3Amt As Integer = 0
        Dim ChkDis4Per As Integer = 0
        Dim ChkDis4Amt As Integer = 0
        Dim ChkDiscountRsQty As Integer = 0
        Dim ChkDisForNet As Integer = 0
        ' Each If block below maps one check box to its flag. A new column group needs its own
        ' block, a matching SET clause and a parameter at the same position.
        If ChkDiscountRate.Checked = True Then
            chkDiscountRateVal = -1
        Else
            chkDiscountRateVal = 0
        End If
        If ChkboxDiscountAmt.Checked = True Then
            chkdiscountamount = -1
        Else
            chkdiscountamount = 0
        End If
        If ChkboxTradeDiscount.Checked = True Then
            chkTradedISCOUNT = -1
        Else
            chkTradedISCOUNT = 0
        End If
        If ChkboxDiscountRS.Checked = True Then
            chkDiscountRS = -1
        Else
            chkDiscountRS = 0
        End If
        If ChkCGSTTaxPer.Checked = True Then
            chkCGSTTaxPerVal = -1
        Else
            chkCGSTTaxPerVal = 0
        End If
        If ChkCGSTTax.Checked = True Then
            chkCGSTTaxAmt = -1
        Else
            chkCGSTTaxAmt = 0
        End If
        If ChkSGSTTaxPer.Checked = True Then
            chkSGSTTaxPerVal = -1
        Else
            chkSGSTTaxPerVal = 0
        End If
        If ChkSGSTTax.Checked = True Then
            chkSGSTTaxAmt = -1
        Else
            chkSGSTTaxAmt = 0
        End If
        If ChkIGSTTaxPer.Checked = True Then
            chkIGSTTaxPerVal = -1
        Else
            chkIGSTTaxPerVal = 0
        End If
        If ChkIGSTTax.Checked = True Then
            chkIGSTTaxAmt = -1
        Else
            chkIGSTTaxAmt = 0
        End If
        If ChkCessTaxPer.Checked = True Then
            chkCessTaxPerVal = -1
        Else
            chkCessTaxPerVal = 0
        End If
        If ChkCessTax.Checked = True Then
            chkCessTaxAmt = -1
        Else
            chkCessTaxAmt = 0
        End If
        If ChkSpecificcessTaxPer.Checked = True Then
            chkSpecificCessTaxPerVal = -1
        Else
            chkSpecificCessTaxPerVal = 0
        End If
        If ChkSpecificcessTax.Checked = True Then
            chkSpecificCessTaxAmt = -1
        Else
            chkSpecificCessTaxAmt = 0
        End If
        If ChkTaxableAmt.Checked = True Then
            chkTaxableAmtVal = -1
        Else
            chkTaxableAmtVal = 0
        End If
        If ChkboxTradeDisAmt.Checked = True Then
            chkTradedisAmt = -1
        Else
            chkTradedisAmt = 0
        End If
        If ChkDiscount3Per.Checked = True Then
            ChkDis3Per = -1
        Else
            ChkDis3Per = 0
        End If
        If ChkDiscount3Amt.Checked = True Then
            ChkDis3Amt = -1
        Else
            ChkDis3Amt = 0
        End If
        If ChkDiscount4Per.Checked = True Then
            ChkDis4Per = -1
        Else
            ChkDis4Per = 0
        End If
        If ChkDiscount4Amt.Checked = True Then
            ChkDis4Amt = -1
        Else
            ChkDis4Amt = 0
        End If
        If ChkboxDiscountRsqty.Checked = True Then
            ChkDiscountRsQty = -1
        Else
            ChkDiscountRsQty = 0
        End If
        If ChkboxDisForNet.Checked = True Then
            ChkDisForNet = -1
        Else
            ChkDisForNet = 0
        End If
        ' Only the first four discount groups live in distributionparameter; everything else this
        ' method saves goes to distributionpara. The WHERE placeholder comes last, which is why
        ' @recordname is the last parameter added to this command.
        StrUpdate = "Update distributionparameter Set " &
                    "discountrate=@discountrate,discountrateprint=@discountrateprint,discountratecol=@discountratecol," &
                    "discountamount=@discountamount,discountamountprint=@discountamountprint,discountamountcol=@discountamountcol," &
                    "TradeDiscount=@TradeDiscount,TradeDiscountPrint=@TradeDiscountPrint,TradeDiscountcol=@TradeDiscountcol," &
                    "DiscountRs=@DiscountRs,DiscountRsPrint=@DiscountRsPrint,DiscountRsCol=@DiscountRsCol,DiscountRsPrintSize=@DiscountRsPrintSize Where recordname=@recordname"
        ' Each group follows the pattern flag, print name, column. The trade discount amount,
        ' quantity discount and net discount groups also carry a print size. A column added to
        ' this SET list needs its parameter added at the same place in the sequence below.
        StrUpdatePara = "Update distributionpara Set " &
                        "CGST_TAXPER=@CGST_TAXPER,CGST_TAXPER_PRINTNAME=@CGST_TAXPER_PRINTNAME,CGST_TAXPER_COL=@CGST_TAXPER_COL," &
                        "CGST_TAX=@CGST_TAX,CGST_TAX_PRINTNAME=@CGST_TAX_PRINTNAME,CGST_TAX_COL=@CGST_TAX_COL," &
                        "SGST_TAXPER=@SGST_TAXPER,SGST_TAXPER_PRINTNAME=@SGST_TAXPER_PRINTNAME,SGST_TAXPER_COL=@SGST_TAXPER_COL," &
                        "SGST_TAX=@SGST_TAX,SGST_TAX_PRINTNAME=@SGST_TAX_PRINTNAME,SGST_TAX_COL=@SGST_TAX_COL," &
                        "IGST_TAXPER=@IGST_TAXPER,IGST_TAXPER_PRINTNAME=@IGST_TAXPER_PRINTNAME,IGST_TAXPER_COL=@IGST_TAXPER_COL," &
                        "IGST_TAX=@IGST_TAX,IGST_TAX_PRINTNAME=@IGST_TAX_PRINTNAME,IGST_TAX_COL=@IGST_TAX_COL," &
                        "CESS_TAXPER=@CESS_TAXPER,CESS_TAXPER_PRINTNAME=@CESS_TAXPER_PRINTNAME,CESS_TAXPER_COL=@CESS_TAXPER_COL," &
                        "CESS_TAX=@CESS_TAX,CESS_TAX_PRINTNAME=@CESS_TAX_PRINTNAME,CESS_TAX_COL=@CESS_TAX_COL," &
                        "SPECIFICCESS_PER=@SPECIFICCESS_PER,SPECIFICCESS_PRINTNAME=@SPECIFICCESS_PRINTNAME,SPECIFICCESS_COL=@SPECIFICCESS_COL," &
                        "SPECIFICCESS_TAX=@SPECIFICCESS_TAX,SPECIFICCESS_TAX_PRINTNAME=@SPECIFICCESS_TAX_PRINTNAME,SPECIFICCESS_TAX_COL=@SPECIFICCESS_TAX_COL," &
                        "TAXABLE_AMT=@TAXABLE_AMT,TAXABLE_AMT_PRINTNAME=@TAXABLE_AMT_PRINTNAME,TAXABLE_AMT_COL=@TAXABLE_AMT_COL," &
                        "TradeDisAmt=@TradeDisAmt,TradeDisAmtPrintName=@TradeDisAmtPrintName,TradeDisAmtCol=@TradeDisAmtCol,TradeDisAmtSize=@TradeDisAmtSize," &
                        "DIS3_PER=@DIS3_PER,DIS3_PER_PRINTNAME=@DIS3_PER_PRINTNAME,DIS3_PER_COL=@DIS3_PER_COL," &
                        "DIS3_AMT=@DIS3_AMT,DIS3_AMT_PRINTNAME=@DIS3_AMT_PRINTNAME,DIS3_AMT_COL=@DIS3_AMT_COL," &
                        "DIS4_PER=@DIS4_PER,DIS4_PER_PRINTNAME=@DIS4_PER_PRINTNAME,DIS4_PER_COL=@DIS4_PER_COL," &
                        "DIS4_AMT=@DIS4_AMT,DIS4_AMT_PRINTNAME=@DIS4_AMT_PRINTNAME,DIS4_AMT_COL=@DIS4_AMT_COL," &
                        "DiscountRsQty=@DiscountRsQty,DiscountRsQtyPrint=@DiscountRsQtyPrint,DiscountRsQtyCol=@DiscountRsQtyCol,DiscountRsqtyprintsize=@DiscountRsqtyprintsize," &
                        "DisForNet=@DisForNet,DisForNetPrint=@DisForNetPrint,DisForNetCol=@DisForNetCol,DisForNetPrintSize=@DisForNetPrintSize " &
                        "Where recordname=@recordname"

        ' Both commands run on G_Con1. ExecuteNonQuery needs that connection open; if it is not,
        ' the resulting errors are skipped by Resume Next and nothing is saved.
        CmdUpdate = New OleDbCommand(StrUpdate, G_Con1)
        CmdUpdatePara = New OleDbCommand(StrUpdatePara, G_Con1)
        ' OleDb binds parameters by position, not by their @names, so these Add calls must follow
        ' the placeholder order of StrUpdate exactly. Swapping two lines would write values into
        ' the wrong columns without any error. Val returns the -1 or 0 flag as a Double of the
        ' same value.
        CmdUpdate.Parameters.Add("@discountrate", OleDbType.Integer).Value = Val(chkDiscountRateVal)
        ' Captions are trimmed, so "  Disc  " is stored as "Disc", and an empty box stores an
        ' empty string.
        CmdUpdate.Parameters.Add("@discountrateprint", OleDbType.VarChar).Value = TxtDiscountRatePrintName.Text.Trim
        ' Val reads only the leading number of the text, so "12" and "12 cols" both give 12, and
        ' an empty or non-numeric box gives 0.
        CmdUpdate.Parameters.Add("@discountratecol", OleDbType.Integer).Value = Val(TxtDiscountRatePos.Text)
        CmdUpdate.Parameters.Add("@discountamount", OleDbType.Integer).Value = Val(chkdiscountamount)
        CmdUpdate.Parameters.Add("@discountamountprint", OleDbType.VarChar).Value = TextDiscountAmtPrintName.Text.Trim
        CmdUpdate.Parameters.Add("@discountamountcol", OleDbType.Integer).Value = Val(TextDiscountAmtPos.Text)
        CmdUpdate.Parameters.Add("@TradeDiscount", OleDbType.Integer).Value = Val(chkTradedISCOUNT)
        CmdUpdate.Parameters.Add("@TradeDiscountPrint", OleDbType.VarChar).Value = TextTradeDiscountPrintName.Text.Trim
        CmdUpdate.Parameters.Add("@TradeDiscountcol", OleDbType.Integer).Value = Val(TextTradeDiscountPos.Text)
        CmdUpdate.Parameters.Add("@DiscountRs", OleDbType.Integer).Value = Val(chkDiscountRS)
        CmdUpdate.Parameters.Add("@DiscountRsPrint", OleDbType.VarChar).Value = TextDiscountRSPrintName.Text.Trim
        CmdUpdate.Parameters.Add("@DiscountRsCol", OleDbType.Integer).Value = Val(TextDiscountRSPos.Text)
        CmdUpdate.Parameters.Add("@DiscountRsPrintSize", OleDbType.Integer).Value = Val(TextDiscountRSSize.Text)
        ' RecName matches every row with that recordname, so rows sharing a name would all receive
        ' the same settings.
        CmdUpdate.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' This command runs and is disposed before the second command gets its parameters. The two
        ' updates are separate statements, so one can succeed while the other does not.
        CmdUpdate.ExecuteNonQuery()
        CmdUpdate.Dispose()
        ' The same positional rule applies here: these Add calls follow the SET list of
        ' StrUpdatePara in order and end with @recordname for the WHERE clause.
        CmdUpdatePara.Parameters.Add("@CGST_TAXPER", OleDbType.Integer).Value = Val(chkCGSTTaxPerVal)
        CmdUpdatePara.Parameters.Add("@CGST_TAXPER_PRINTNAME", OleDbType.VarChar).Value = TxtCGSTTaxPerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@CGST_TAXPER_COL", OleDbType.Integer).Value = Val(TxtCGSTTaxPerPos.Text)
        CmdUpdatePara.Parameters.Add("@CGST_TAX", OleDbType.Integer).Value = Val(chkCGSTTaxAmt)
        CmdUpdatePara.Parameters.Add("@CGST_TAX_PRINTNAME", OleDbType.VarChar).Value = TxtCGSTTaxPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@CGST_TAX_COL", OleDbType.Integer).Value = Val(TxtCGSTTaxPos.Text)
        CmdUpdatePara.Parameters.Add("@SGST_TAXPER", OleDbType.Integer).Value = Val(chkSGSTTaxPerVal)
        CmdUpdatePara.Parameters.Add("@SGST_TAXPER_PRINTNAME", OleDbType.VarChar).Value = TxtSGSTTaxPerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@SGST_TAXPER_COL", OleDbType.Integer).Value = Val(TxtSGSTTaxPerPos.Text)
        CmdUpdatePara.Parameters.Add("@SGST_TAX", OleDbType.Integer).Value = Val(chkSGSTTaxAmt)
        CmdUpdatePara.Parameters.Add("@SGST_TAX_PRINTNAME", OleDbType.VarChar).Value = TxtSGSTTaxPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@SGST_TAX_COL", OleDbType.Integer).Value = Val(TxtSGSTTaxPos.Text)
        CmdUpdatePara.Parameters.Add("@IGST_TAXPER", OleDbType.Integer).Value = Val(chkIGSTTaxPerVal)
        CmdUpdatePara.Parameters.Add("@IGST_TAXPER_PRINTNAME", OleDbType.VarChar).Value = TxtIGSTTaxPerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@IGST_TAXPER_COL", OleDbType.Integer).Value = Val(TxtIGSTTaxPerPos.Text)
        CmdUpdatePara.Parameters.Add("@IGST_TAX", OleDbType.Integer).Value = Val(chkIGSTTaxAmt)
        CmdUpdatePara.Parameters.Add("@IGST_TAX_PRINTNAME", OleDbType.VarChar).Value = TxtIGSTTaxPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@IGST_TAX_COL", OleDbType.Integer).Value = Val(TxtIGSTTaxPos.Text)
        CmdUpdatePara.Parameters.Add("@CESS_TAXPER", OleDbType.Integer).Value = Val(chkCessTaxPerVal)
        CmdUpdatePara.Parameters.Add("@CESS_TAXPER_PRINTNAME", OleDbType.VarChar).Value = TxtCessTaxPerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@CESS_TAXPER_COL", OleDbType.Integer).Value = Val(TxtCessTaxPerPos.Text)
        CmdUpdatePara.Parameters.Add("@CESS_TAX", OleDbType.Integer).Value = Val(chkCessTaxAmt)
        CmdUpdatePara.Parameters.Add("@CESS_TAX_PRINTNAME", OleDbType.VarChar).Value = TxtCessTaxPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@CESS_TAX_COL", OleDbType.Integer).Value = Val(TxtCessTaxPos.Text)
        CmdUpdatePara.Parameters.Add("@SPECIFICCESS_PER", OleDbType.Integer).Value = Val(chkSpecificCessTaxPerVal)
        CmdUpdatePara.Parameters.Add("@SPECIFICCESS_PRINTNAME", OleDbType.VarChar).Value = TxtSpecificcessTaxPerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@SPECIFICCESS_COL", OleDbType.Integer).Value = Val(TxtSpecificcessTaxPerPos.Text)
        CmdUpdatePara.Parameters.Add("@SPECIFICCESS_TAX", OleDbType.Integer).Value = Val(chkSpecificCessTaxAmt)
        CmdUpdatePara.Parameters.Add("@SPECIFICCESS_TAX_PRINTNAME", OleDbType.VarChar).Value = TxtSpecificcessTaxPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@SPECIFICCESS_TAX_COL", OleDbType.Integer).Value = Val(TxtSpecificcessTaxPos.Text)
        CmdUpdatePara.Parameters.Add("@TAXABLE_AMT", OleDbType.Integer).Value = Val(chkTaxableAmtVal)
        CmdUpdatePara.Parameters.Add("@TAXABLE_AMT_PRINTNAME", OleDbType.VarChar).Value = TxtTaxableAmtPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@TAXABLE_AMT_COL", OleDbType.Integer).Value = Val(TxtTaxableAmtPos.Text)
        ' Trade discount amount is the first group in this table with a fourth value, its print
        ' size read from TextTradeDisAmtSize.
        CmdUpdatePara.Parameters.Add("@TradeDisAmt", OleDbType.Integer).Value = Val(chkTradedisAmt)
        CmdUpdatePara.Parameters.Add("@TradeDisAmtPrintName", OleDbType.VarChar).Value = TextTradeDisAmtPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@TradeDisAmtCol", OleDbType.Integer).Value = Val(TextTradeDisAmtPos.Text)
        CmdUpdatePara.Parameters.Add("@TradeDisAmtSize", OleDbType.Integer).Value = Val(TextTradeDisAmtSize.Text)
        CmdUpdatePara.Parameters.Add("@DIS3_PER", OleDbType.Integer).Value = Val(ChkDis3Per)
        CmdUpdatePara.Parameters.Add("@DIS3_PER_PRINTNAME", OleDbType.VarChar).Value = TxtDiscount3PerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@DIS3_PER_COL", OleDbType.Integer).Value = Val(TxtDiscount3PerPos.Text)
        CmdUpdatePara.Parameters.Add("@DIS3_AMT", OleDbType.Integer).Value = Val(ChkDis3Amt)
        CmdUpdatePara.Parameters.Add("@DIS3_AMT_PRINTNAME", OleDbType.VarChar).Value = TxtDiscount3AmtPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@DIS3_AMT_COL", OleDbType.Integer).Value = Val(TxtDiscount3AmtPos.Text)
        CmdUpdatePara.Parameters.Add("@DIS4_PER", OleDbType.Integer).Value = Val(ChkDis4Per)
        CmdUpdatePara.Parameters.Add("@DIS4_PER_PRINTNAME", OleDbType.VarChar).Value = TxtDiscount4PerPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@DIS4_PER_COL", OleDbType.Integer).Value = Val(TxtDiscount4PerPos.Text)
        CmdUpdatePara.Parameters.Add("@DIS4_AMT", OleDbType.Integer).Value = Val(ChkDis4Amt)
        CmdUpdatePara.Parameters.Add("@DIS4_AMT_PRINTNAME", OleDbType.VarChar).Value = TxtDiscount4AmtPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@DIS4_AMT_COL", OleDbType.Integer).Value = Val(TxtDiscount4AmtPos.Text)
        ' The last two groups also carry a print size, parsed by Val like the column positions.
        CmdUpdatePara.Parameters.Add("@DiscountRsQty", OleDbType.Integer).Value = Val(ChkDiscountRsQty)
        CmdUpdatePara.Parameters.Add("@DiscountRsQtyPrint", OleDbType.VarChar).Value = TextDiscountRsqtyPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@DiscountRsQtyCol", OleDbType.Integer).Value = Val(TextDiscountRsqtyPos.Text)
        CmdUpdatePara.Parameters.Add("@DiscountRsqtyprintsize", OleDbType.Integer).Value = Val(TextDiscountRsqtySize.Text)
        CmdUpdatePara.Parameters.Add("@DisForNet", OleDbType.Integer).Value = Val(ChkDisForNet)
        CmdUpdatePara.Parameters.Add("@DisForNetPrint", OleDbType.VarChar).Value = TextDisForNetPrintName.Text.Trim
        CmdUpdatePara.Parameters.Add("@DisForNetCol", OleDbType.Integer).Value = Val(TextDisForNetPos.Text)
        CmdUpdatePara.Parameters.Add("@DisForNetPrintSize", OleDbType.Integer).Value = Val(TextDisForNetSize.Text)
        CmdUpdatePara.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' The two tables are now written in the order distributionparameter, then
        ' distributionpara.
        CmdUpdatePara.ExecuteNonQuery()
        CmdUpdatePara.Dispose()



        ' Exit Function keeps the normal path from falling into the ErrPart label below.
        Exit Function
ErrPart:
        ' Resume Next returns to the statement after the failed one, so the rest of the method
        ' still runs with whatever values were built so far.
        Resume Next
    End Function
    ''' <summary>
    ''' Saves the page layout settings into the distributionparameter row named by RecName with a
    ''' single UPDATE. These cover page lengths, break style, footer texts, line spacing, vertical
    ''' lines, extra lines and the page-two option. Errors are skipped the same way as in
    ''' RK_BillMiddle3Add.
    ''' </summary>
    Public Function RK_OtherAdd(ByVal RecName As String)
        ' Any error jumps to ErrPart, which resumes at the next statement, so a failed
        ' ExecuteNonQuery still reaches Dispose and the method returns normally.
        On Error GoTo ErrPart
        Dim StrUpdate As String = String.Empty
        Dim CmdUpdate As New OleDbCommand
        Dim Vline As Integer = 0
        Dim ChkPage2 As Integer = 0
        ' Only two check boxes are read here, stored as -1 or 0 like the flags in
        ' RK_BillMiddle3Add.
        If ChkboxVerticleLine.Checked = True Then
            Vline = -1
        Else
            Vline = 0
        End If
        If ChkboxPage2.Checked = True Then
            ChkPage2 = -1
        Else
            ChkPage2 = 0
        End If
        ' PageC_FText, PageB_FText and PageBreakLineChar go in as trimmed strings. Every other
        ' value is a number from Val, where an empty box stores 0.
        StrUpdate = "Update distributionparameter Set " &
                        "Pagewithoutheader=@Pagewithoutheader,pagetotal=@pagetotal,pageend=@pageend," &
                        "PageC_FText=@PageC_FText,PageB_FText=@PageB_FText,PageBreakStyle=@PageBreakStyle," &
                        "PageBreakLine=@PageBreakLine,PageBreakLineChar=@PageBreakLineChar,PageHeaderSize=@PageHeaderSize," &
                        "totalmidlinespace=@totalmidlinespace,ProdLineSpace=@ProdLineSpace,ProdLineSize=@ProdLineSize,Vline=@Vline," &
                        "VlineSize=@VlineSize,ExtraLines=@ExtraLines,Page2=@Page2,page2pos=@page2pos,page2posline=@page2posline " &
                        "Where recordname=@recordname"
        CmdUpdate = New OleDbCommand(StrUpdate, G_Con1)
        ' Parameters follow the SET list above in order, with @recordname last, because OleDb
        ' matches placeholders by position.
        CmdUpdate.Parameters.Add("@Pagewithoutheader", OleDbType.Integer).Value = Val(TextPageWithoutHeader.Text)
        CmdUpdate.Parameters.Add("@pagetotal", OleDbType.Integer).Value = Val(TextPageTotal.Text)
        CmdUpdate.Parameters.Add("@pageend", OleDbType.Integer).Value = Val(TextPageEnd.Text)
        CmdUpdate.Parameters.Add("@PageC_FText", OleDbType.VarChar).Value = TextPageC_FText.Text.Trim
        CmdUpdate.Parameters.Add("@PageB_FText", OleDbType.VarChar).Value = TextPageB_FText.Text.Trim
        CmdUpdate.Parameters.Add("@PageBreakStyle", OleDbType.Integer).Value = Val(TextPageBreakStyle.Text)
        CmdUpdate.Parameters.Add("@PageBreakLine", OleDbType.Integer).Value = Val(TextPageBreakLine.Text)
        CmdUpdate.Parameters.Add("@PageBreakLineChar", OleDbType.VarChar).Value = TextPageBreakLineChar.Text.Trim
        CmdUpdate.Parameters.Add("@PageHeaderSize", OleDbType.Integer).Value = Val(TextPageHeaderSize.Text)
        CmdUpdate.Parameters.Add("@totalmidlinespace", OleDbType.Integer).Value = Val(TextTotalMidLineSpace.Text)
        CmdUpdate.Parameters.Add("@ProdLineSpace", OleDbType.Integer).Value = Val(TextProdLineSpace.Text)
        CmdUpdate.Parameters.Add("@ProdLineSize", OleDbType.Integer).Value = Val(TextProdLineSize.Text)
        CmdUpdate.Parameters.Add("@Vline", OleDbType.Integer).Value = Val(Vline)
        CmdUpdate.Parameters.Add("@VlineSize", OleDbType.Integer).Value = Val(TextVerticleLineSize.Text)
        CmdUpdate.Parameters.Add("@ExtraLines", OleDbType.Integer).Value = Val(TextExtraLines.Text)
        ' ChkPage2 goes in as -1 or 0. The position and line values that follow are saved whether
        ' or not the box is ticked.
        CmdUpdate.Parameters.Add("@Page2", OleDbType.Integer).Value = Val(ChkPage2)
        CmdUpdate.Parameters.Add("@page2pos", OleDbType.Integer).Value = Val(TextPage2Position.Text)
        CmdUpdate.Parameters.Add("@page2posline", OleDbType.Integer).Value = Val(TextPage2PosLine.Text)
        CmdUpdate.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' If no row has this recordname, the update affects zero rows and raises no error, so the
        ' call looks the same as a successful save.
        CmdUpdate.ExecuteNonQuery()
        CmdUpdate.Dispose()
        Exit Function
ErrPart:
        Resume Next
    End Function
    ''' <summary>
    ''' Saves the two free text lines to distributionparameter, then a numeric style value to
    ''' distributionpara, for the row named RecName. These are two separate updates run in that
    ''' order.
    ''' </summary>
    Public Function Rk_BarCodeAdd(ByVal RecName As String)
        On Error GoTo ErrPart
        Dim StrUpdate As String = String.Empty
        Dim StrUpdatePara As String = String.Empty
        Dim CmdUpdate As New OleDbCommand
        Dim CmdUpdatePara As New OleDbCommand
        ' Each statement ends with its WHERE placeholder, so @recordname is the last parameter
        ' added to each command.
        StrUpdate = "Update distributionparameter Set " &
                     "Line1=@Line1,Line2=@Line2  Where recordname=@recordname"
        StrUpdatePara = "Update distributionpara Set " &
                        "mfgPrintstyle=@mfgPrintstyle  Where recordname=@recordname"
        CmdUpdate = New OleDbCommand(StrUpdate, G_Con1)
        CmdUpdatePara = New OleDbCommand(StrUpdatePara, G_Con1)
        ' Both lines are trimmed; an empty box stores an empty string rather than leaving the old
        ' text.
        CmdUpdate.Parameters.Add("@Line1", OleDbType.VarChar).Value = TxtLine1.Text.Trim
        CmdUpdate.Parameters.Add("@Line2", OleDbType.VarChar).Value = TxtLine2.Text.Trim
        CmdUpdate.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        CmdUpdate.ExecuteNonQuery()
        CmdUpdate.Dispose()
        ' Val gives 0 for an empty or non-numeric style box, so clearing the box stores style 0.
        CmdUpdatePara.Parameters.Add("@mfgPrintstyle", OleDbType.Integer).Value = Val(TxtMfgStyle.Text)
        CmdUpdatePara.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' If this update fails, the Line1 and Line2 change above stays saved, since the two
        ' statements are independent.
        CmdUpdatePara.ExecuteNonQuery()
        CmdUpdatePara.Dispose()

        ' Exit Function keeps the normal path out of the ErrPart label.
        Exit Function
ErrPart:
        ' As in the other methods, the error is skipped and execution continues after the failing
        ' statement.
        Resume Next
    End Function
End Class
