' Records a money receipt for a sale's dues adjustment and resets a distribution form's delivery
' fields. The receipt routine gets a new receipt number and opens a header row in the money table.
' It then writes a credit line for the party named on the form and a matching debit line for a
' cash or bank account, adds the amount to each account's running credit or debit total, and saves
' the header last. All of this works through the shared pms table objects and their named indexes.
Option Strict Off
Option Explicit On

Imports ADODB

Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll.Module1
Imports PmsProcedureNet4V2
Imports pmsCommonNet4v2
Imports PmsGuidSourceNet4v2
Imports System.Web.Script.Serialization
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports ScrutinyJCHDll
Imports scrutinyHookDll
Imports com.google.zxing
Imports ICSharpCode.SharpZipLib.Zip
Imports pmsEInvoicingNet4v2
Partial Module Module7

    ''' <summary>
    ''' Returns the new receipt number, or an empty string when it exits before the end.
    ''' </summary>
    Function MoneyReceiptSaleForDuesAmountAdjustment(ByRef asFrm As Object, Optional ByRef hasCurrency As Boolean = False, Optional ByRef asMOp As String = "C", Optional ByRef asMOPNO As String = "", Optional ByRef asMOPDate As String = "", Optional ByRef asMOPBank As String = "", Optional ByRef asMopPay As String = "", Optional ByRef asDuesamt As Double = 0, Optional ByRef asDuesAdjDetail As String = "") As String
        ' Any runtime error is skipped and the next statement runs, so a failed seek or field
        ' write does not stop the later postings.
        On Error Resume Next
        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"

        ' And binds tighter than Or, so this exits when accepting a credit sale without currency
        ' details, or when accepting with a Text14 value of zero or less.
        If (asFrm.Command2.Text = "&Accept" And asFrm.Combo9.Text = "Credit") And hasCurrency = False Or (asFrm.Command2.Text = "&Accept" And Val(asFrm.Text14.Text) <= 0) Then
            Exit Function
        End If
        Dim acTransactionType As Integer
        ' For a non-cash payment mode, the debit account is the fieldvalue1 of the DEFAULTBANKAC
        ' parameter row; if there is no such row, the account stays 0.
        If asMOp <> "C" Then
            Dim asDRows As DataRow()
            Dim aslen As Integer
            aslen = 0
            asDRows = KbModCommonForAll.GetParameter2DataTable("fieldname1='DEFAULTBANKAC'", False, 0, False)
            aslen = asDRows.Length()
            If aslen > 0 Then
                acTransactionType = asDRows(0).Item("fieldvalue1")
            End If
        End If

        ' Account 1 is the fallback debit account, both for cash and for a missing bank parameter.
        If acTransactionType = 0 Then
            acTransactionType = 1
        End If


        Dim chk As Object
        Dim asChkMno As Object
        pms.mytable9.Index = "money1"
' The loop asks for a fresh receipt number until asCheckMNOINXXXforSale returns True.
GetMoneyNSAgain:
        Dim soTemp As New pmsEssGbNetAll
        Call soTemp.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)

        Dim asTxt As System.Windows.Forms.TextBox
        asTxt = New System.Windows.Forms.TextBox
        ' The next series number is written into a throwaway TextBox, whose text becomes the
        ' receipt number.
        soTemp.JK_NewMultiSeriesNo_All(asTxt, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
        Dim asMO As Object
        chk = asTxt.Text
        Call soTemp.JK_AcceptAll(asTxt.Text, "[money]", asFrm.Handle.ToInt32)
        asMO = chk
        If asCheckMNOINXXXforSale(asFrm, asChkMno) = False Then GoTo GetMoneyNSAgain

        Dim asACNoDuesAmountAdjustmentFromTxt As Object
        asACNoDuesAmountAdjustmentFromTxt = LTrim(RTrim(asFrm.Text5.Text))

        Dim mnoChk As Integer
        ' With multi-series active, numberd is the highest existing numberd plus one: a maximum of
        ' 41 gives 42, and a maximum of zero gives 1. Otherwise it is 0.
        If Val(asFrm.Text56.Text) > 0 Then 'If multi serial is active

            Dim myRec As Microsoft.Office.Interop.Access.Dao.Recordset
            myRec = pms.Db.OpenRecordset("select max(money.numberd) as numd from money", RecordsetTypeEnum.dbOpenDynaset)
            If myRec.Fields("numd").Value > 0 Then
                mnoChk = myRec.Fields("numd").Value + 1
            Else
                mnoChk = 1
            End If
        Else
            mnoChk = 0
        End If

        ' The header row stays pending until the Update near the end, after both ledger lines are
        ' saved.
        pms.mytable9.AddNew()
        pms.mytable9.Fields("mno").Value = asMO
        pms.mytable9.Fields("csno").Value = Val(asMO)
        pms.mytable9.Fields("numberd").Value = mnoChk

        ' Payment details are stored only for a non-cash mode with currency. The MOP date is set
        ' only when the text parses as a date, and every other case is recorded as cash.
        If hasCurrency = True And asMOp <> "C" Then

            pms.mytable9.Fields("MOP").Value = asMOp
            If IsDate(asMOPDate) = False Then
            Else
                pms.mytable9.Fields("mOPdate").Value = CDate(asMOPDate)
            End If
            pms.mytable9.Fields("mopno").Value = (asMOPNO)
            pms.mytable9.Fields("moppay").Value = asMopPay
            pms.mytable9.Fields("mopBank").Value = asMOPBank
        Else
            pms.mytable9.Fields("mop").Value = "C"

        End If

        pms.mytable9.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        pms.mytable9.Fields("noofitem").Value = 2
        ' The narration depends only on whether adjustment detail was passed.
        If asDuesAdjDetail = "" Then
            pms.mytable9.Fields("narration").Value = "CASH COLLECTION FROM INVOICE DENOMINATION"
        Else
            pms.mytable9.Fields("narration").Value = "DUES AMOUNT TAKEN AND ADJUSTED FROM INVOICE DENOMINATION"
        End If

        pms.mytable9.Fields("salespersonno").Value = DateFormatDll.Module1.Cutting(asFrm.Combo18)

        Dim asParty As String
        asParty = asFrm.TextParty.Text
        ' An empty party text ends the function before any ledger line or the header is saved.
        If asParty = "" Then Exit Function
        Dim tmpLen As Integer
        ' The account number is the text after the last space, so "RAM TRADERS 1024" gives 1024.
        ' With no space, LastIndexOf returns -1, and the whole string is parsed.
        tmpLen = asParty.LastIndexOf(" ") + 1
        Dim asAcno As Integer
        asAcno = Val(asParty.Substring(tmpLen))

        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", asAcno)
        ' The credit line and the party's credit total are written only when the party is found.
        ' With adjustment detail, paid and padjustment are also set to the full amount.
        If pms.Mytable3.NoMatch = False Then

            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = asMO
            pms.Mytable10.Fields("acctype").Value = "Cr"
            pms.Mytable10.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
            pms.Mytable10.Fields("cramount").Value = asDuesamt

            pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            If asDuesAdjDetail <> "" Then
                pms.Mytable10.Fields("paid").Value = asDuesamt
                pms.Mytable10.Fields("padjustment").Value = asDuesamt
            End If
            pms.Mytable10.Update()

            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + asDuesamt
            pms.Mytable3.Update()

        End If

        ' The debit line is always written for the same amount, whether or not the party was
        ' found.
        pms.Mytable10.AddNew()
        pms.Mytable10.Fields("mno").Value = asMO
        pms.Mytable10.Fields("acctype").Value = "Dr"
        pms.Mytable10.Fields("pcode").Value = acTransactionType
        pms.Mytable10.Fields("dramount").Value = asDuesamt
        pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        pms.Mytable10.Update()

        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", acTransactionType)
        If pms.Mytable3.NoMatch = False Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + asDuesamt
            pms.Mytable3.Update()
        End If
        ' The header is saved last, after both ledger lines.
        pms.mytable9.Update()

        Call SK_CheckMultiStrSno_No(asMO, asMO, "mno", "", "[money]", pms.G_Con)

        MoneyReceiptSaleForDuesAmountAdjustment = asMO
    End Function
    ''' <summary>
    ''' Blanks every delivery, order, challan and supply field on the distribution form. Date fields
    ''' get the empty mask pattern rather than an empty string.
    ''' </summary>
    Sub Distribution_DistControlClear(ByRef pmsFrmDistForm)
        On Error Resume Next

        pmsFrmDistForm.txtRMDate.Text = "  /  /    "
        ' The mask is removed so an empty text is accepted, and then it is put back.
        pmsFrmDistForm.txtRMTime.mask = ""
        pmsFrmDistForm.txtRMTime.Text = ""
        pmsFrmDistForm.txtRMTime.mask = "##:## ??"
        pmsFrmDistForm.Text29.Text = ""
        pmsFrmDistForm.Text26.Text = ""
        pmsFrmDistForm.Text30.Text = "  /  /    "
        pmsFrmDistForm.Text25.Text = ""
        pmsFrmDistForm.txtChallanNo.Text = ""
        pmsFrmDistForm.txtChallanDate.Text = "  /  /    "
        pmsFrmDistForm.txtBank.Text = ""
        pmsFrmDistForm.txtOrderNo.Text = ""
        pmsFrmDistForm.txtOrderDate.Text = "  /  /    "
        pmsFrmDistForm.txtOrderBy.Text = ""
        pmsFrmDistForm.txtCaseIntact.Text = ""
        pmsFrmDistForm.txtLoose.Text = ""
        pmsFrmDistForm.txtRDPermit.Text = ""
        pmsFrmDistForm.txtPrivateMark.Text = ""
        pmsFrmDistForm.txtVehicleNO.Text = ""
        pmsFrmDistForm.txtPlaceOfSupply.Text = ""
        pmsFrmDistForm.txtAddressOfSupply.Text = ""
        pmsFrmDistForm.txtSupplyState.Text = ""
        pmsFrmDistForm.txtSupplyStateCode.Text = ""
        pmsFrmDistForm.txtPlaceOfDeliveryDiff.Text = ""
        pmsFrmDistForm.txtDeliveryAddress.Text = ""
        pmsFrmDistForm.txtDeliveryState.Text = ""
        pmsFrmDistForm.txtDeliveryStateCode.Text = ""
        pmsFrmDistForm.txtStatePincode.Text = ""
        pmsFrmDistForm.txtDstring1.Text = ""
        pmsFrmDistForm.txtDstring2.Text = ""
        pmsFrmDistForm.txtTransMode.Text = ""
        pmsFrmDistForm.txtDistance.Text = ""
    End Sub

End Module
