' Saves a multi-voucher journal entry from the voucher form by checking the header fields,
' deleting the stored rows for the voucher and writing them again. The procedure removes detail
' and header rows keyed by the passed voucher control. It rewrites detail lines through the type-3
' or type-1 routine chosen by Text14. It then opens or creates the Mjournal header row for Text1
' and fills mode of payment, remarks, refund, reverse-charge and GST advance-payment fields. The
' header goes through the ADODB connection G_Con, while reverse-charge product lines and advance
' tax splits go through the DAO database pms.Db. Bill adjustments, account-head groups and, on
' Accept, the next series number are saved after the header.
Imports ADODB
Imports System.IO.StringReader
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports pms1.JK_StartNewSeries
Imports System.Data.OleDb
Imports Ionic

Imports System.Data.Odbc

Partial Module SK_ModMultiVoucher
    ''' <summary>
    ''' The advance-payment, reverse-charge and account-head forms arrive typed as Object, so
    ''' members such as Lblstatus, RkFlexGrid and txtTaxAmount are resolved late, at run time, and a
    ''' misspelt member only shows up when the line runs.
    ''' </summary>
    Public Sub SK_SaveAsMultiVoucherNo(ByVal frmMjrl As SK_FrmMultiVoucher, ByVal P_Vchno As Object, ByVal jkfrmAdvPaymentVoucher As Object, ByVal pmsFrmRevChargeVHR As Object, ByVal mno As Object, ByVal pmsFrmRevChargVhrobjControl As Object, ByVal frmAcHeadJRl As Object)
        ' Under On Error Resume Next a failing statement is skipped and the next one runs, so a
        ' failed delete or field write does not stop the later inserts or the form reset.
        On Error Resume Next

        Dim irec As Integer, rst As ADODB.Recordset
        Dim strsql As String = String.Empty, lblvou As String = String.Empty, lblser As String = String.Empty, lblvounew As String = String.Empty, ssql As String = String.Empty
        Dim Rs_Rev_Det As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim J As Integer
        Dim avsplit() As String
        Dim I As Integer
        Dim avSplit2() As String
        Dim Rs_UNo As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        With frmMjrl
            ' Each check shows a message, moves focus to the field and exits before anything in
            ' the database is touched, so an incomplete form leaves stored data unchanged.
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Voucher Type ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Voucher No ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            ' An empty masked date shows only blanks and slashes, so stripping spaces leaves "//"
            ' when no date was typed.
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Voucher Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If
            ' These helper calls receive the form's default instance SK_FrmMultiVoucher, not the
            ' frmMjrl argument used for the field reads.
            If Sk_MopExists(SK_FrmMultiVoucher) = False Then
                MsgBox("Please Enter Mode Of Payment ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If
            ' A grid with a single row holds only its heading row, meaning no detail line was
            ' entered.
            If .MSHFlexGrid1.Rows = 1 Then
                MsgBox("Please Enter Voucher Detail ???", MsgBoxStyle.Information)
                If .Text14.Text = 3 Then
                    .Text13.Focus()
                End If
                Exit Sub
            End If

            ' When advance payment is ticked, the advance payment form is prepared and checked
            ' before the old rows are deleted.
            If .cbAdvancePayment.Checked = True Then
                SK_GetMultiVoucherno(jkfrmAdvPaymentVoucher, 1, 0)
                jkCheckAdvancePaymentMj(SK_FrmMultiVoucher, jkfrmAdvPaymentVoucher, 0)
            End If


            rst = New ADODB.Recordset
            ' Detail rows are removed before the header. The delete is keyed on P_Vchno while the
            ' header reopened below is keyed on Text1, and both point at the same record only when
            ' they hold the same number. Doubled quotes keep the SQL literal intact.
            ssql = "Delete * From Mjournaldetail Where Mno = '" & Replace(P_Vchno.Text.Trim, "'", "''") & "'"
            rst.Open(ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If Not (rst Is Nothing) Then
                If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
            End If
            rst = New ADODB.Recordset
            ssql = "Delete * From Mjournal Where Mno = '" & Replace(P_Vchno.Text.Trim, "'", "''") & "'"
            rst.Open(ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            ' Val gives 0 for blank or non-numeric text, so every value other than 3 goes to the
            ' type-1 detail routine.
            If Val(.Text14.Text) = 3 Then
                Call Sk_SaveMultiVoucherdetailType3(SK_FrmMultiVoucher)
            Else : Call Sk_SaveMultiVoucherdetailType1(SK_FrmMultiVoucher)
            End If

            If Not (rst Is Nothing) Then
                If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
            End If

            rst = New ADODB.Recordset
            ssql = "Select * From Mjournal Where Mno = '" & Replace(.Text1.Text.ToString.Trim, "'", "''") & "'"
            rst.Open(ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            ' With the header just deleted, a zero count means a fresh row is added and given its
            ' Mno. A nonzero count happens when Text1 differs from P_Vchno, and that existing row
            ' is edited in place.
            irec = rst.RecordCount
            If irec = 0 Then rst.AddNew()
            If irec = 0 Then rst.Fields("Mno").Value = .Text1.Text.Trim
            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then rst.Fields("Mdate").Value = .MaskEdBox1.Text
            ' With Check7 ticked, the payment text maps CASH to C, CHEQUE to H, DRAFT to D and ECS
            ' to E, and any other text leaves MOP untouched. Unticked, MOP is always C and the
            ' cheque fields are not written.
            If .Check7.Checked = True Then
                If .Text3.Text.Trim = "CASH" Then rst.Fields("MOP").Value = "C"
                If .Text3.Text.Trim = "CHEQUE" Then rst.Fields("MOP").Value = "H"
                If .Text3.Text.Trim = "DRAFT" Then rst.Fields("MOP").Value = "D"
                If .Text3.Text.Trim = "ECS" Then rst.Fields("MOP").Value = "E"
                If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then rst.Fields("mopdate").Value = .MaskEdBox2.Text
                If .Text4.Text.Trim <> "" Then rst.Fields("MOPno").Value = .Text4.Text.Trim
                If .Text5.Text.Trim <> "" Then rst.Fields("mopbank").Value = .Text5.Text.Trim
                If .Text6.Text.Trim <> "" Then rst.Fields("moppay").Value = .Text6.Text.Trim
                If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then rst.Fields("cleardate").Value = .MaskEdBox3.Text
            Else
                rst.Fields("MOP").Value = "C"
            End If
            If .Text2.Text.Trim <> "" Then rst.Fields("Type").Value = .Text2.Text.Trim
            If .Text12.Text.Trim <> "" Then rst.Fields("narration").Value = .Text12.Text.Trim
            If .Text37.Text.Trim <> "" Then rst.Fields("Remarks1").Value = .Text37.Text.Trim
            If .Text36.Text.Trim <> "" Then rst.Fields("Remarks2").Value = .Text36.Text.Trim
            If .Text35.Text.Trim <> "" Then rst.Fields("Remarks3").Value = .Text35.Text.Trim
            If .Text34.Text.Trim <> "" Then rst.Fields("Remarks4").Value = .Text34.Text.Trim
            If .Text28.Text.Trim <> "" Then rst.Fields("Remarks5").Value = .Text28.Text.Trim
            If .Text29.Text.Trim <> "" Then rst.Fields("Remarks6").Value = .Text29.Text.Trim
            If .Text30.Text.Trim <> "" Then rst.Fields("Remarks7").Value = .Text30.Text.Trim
            If .Text31.Text.Trim <> "" Then rst.Fields("Remarks8").Value = .Text31.Text.Trim
            If .Text32.Text.Trim <> "" Then rst.Fields("Remarks9").Value = .Text32.Text.Trim
            If .Text33.Text.Trim <> "" Then rst.Fields("Remarks10").Value = .Text33.Text.Trim
            ' A blank Label18 stores 0 items, since Val of empty text is 0.
            rst.Fields("noofitem").Value = Val(.Label18.Text)

            'REFUND BILL
            If .txtMoneyRecieptNo.Text.Trim <> "" Then
                ' A blank money receipt number is stored as Null rather than an empty string.
                rst.Fields("refundref").Value = .txtMoneyRecieptNo.Text.Trim
            Else
                rst.Fields("refundref").Value = DBNull.Value
            End If

            'REVERSE CHARGE CHECKBOX
            If frmMjrl.cbReverserChargeBasis.Checked = True Then
                ' The reverse-charge totals are read from the labels on the reverse-charge form,
                ' with Val turning blank labels into 0.
                rst.Fields("ReverseChargeBasis").Value = 1
                rst.Fields("ReverseChargeBasisAmount").Value = Val(pmsFrmRevChargVhrobjControl.lblGross.text)
                rst.Fields("RevTotalAmt").Value = Val(pmsFrmRevChargVhrobjControl.lbltotAmt.text)
                rst.Fields("Revprodtax").Value = Val(pmsFrmRevChargVhrobjControl.lbltaxamt.text)
                rst.Fields("revroundedoff").Value = Val(pmsFrmRevChargVhrobjControl.lblroundedoff.text)
                rst.Fields("Revproddis").Value = Val(pmsFrmRevChargVhrobjControl.lblproddisc.text)

                'JRCM
                With pmsFrmRevChargeVHR
                    ' The reverse-charge product rows are rewritten only when Lblstatus reads 1.
                    If .Lblstatus.text = 1 Then
                        strsql = ""
                        lblvou = "JRCM"
                        ' A number already held in Label24 is reused; otherwise a new one is made
                        ' from the JRCM prefix.
                        If .Label24.text <> "" Then

                            lblvounew = .Label24.text

                        Else
                            ' The next number is the highest numeric CSNO, or UIDNO where CSNO is
                            ' Null, plus one. For example, a maximum of 41 gives "JRCM42", and an
                            ' empty table returns Null and gives "JRCM1".
                            strsql = "select max(val(iif(CSNO is null,iif(UIDNO is null,0,UIDNO),CSNO))) as tot from mjournalrevchargedetail where isnumeric(CSNO)=true Or isnumeric(UIDNO)=true"
                            Rs_UNo = pms.Db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If IsDBNull(Rs_UNo.Fields("tot").Value) = False Then
                                lblvounew = lblvou & (Rs_UNo.Fields("tot").Value + 1)
                            Else
                                lblvounew = lblvou & 1
                            End If
                            If Not (Rs_UNo Is Nothing) Then Rs_UNo.Close()
                        End If

                        strsql = "" : irec = 0
                        ' The rows for this voucher with invtype MJRL are deleted and then
                        ' re-added from the grid, so the table mirrors the current grid with no
                        ' leftovers from an earlier save.
                        strsql = "delete * from mjournalrevchargedetail Where sno = '" & Replace(mno, "'", "''") & "' and invtype='MJRL'"
                        pms.Db.Execute(strsql)

                        strsql = "select * from mjournalrevchargedetail where sno='" & Replace(mno, "'", "''") & "' and invtype='MJRL'"
                        Rs_Rev_Det = pms.Db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        ' Row 0 is the grid heading, so rows start at 1. Rows with an empty column
                        ' 12 are skipped, and ProductPos keeps the grid row index so the original
                        ' order can be rebuilt.
                        For J = 1 To .RkFlexGrid.Rows - 1
                            If .RkFlexGrid.get_TextMatrix(J, 12) <> "" Then
                                Rs_Rev_Det.AddNew()
                                Rs_Rev_Det.Fields("sno").Value = mno
                                Rs_Rev_Det.Fields("Revdate").Value = CDate(frmMjrl.MaskEdBox1.Text)
                                Rs_Rev_Det.Fields("invtype").Value = "MJRL"
                                Rs_Rev_Det.Fields("pno1").Value = Val(.RkFlexGrid.get_TextMatrix(J, 12))
                                Rs_Rev_Det.Fields("taxplan").Value = .RkFlexGrid.get_TextMatrix(J, 7).ToString.Trim
                                Rs_Rev_Det.Fields("taxamt").Value = Val(.RkFlexGrid.get_TextMatrix(J, 10))
                                Rs_Rev_Det.Fields("batchno").Value = .RkFlexGrid.get_TextMatrix(J, 1).ToString.Trim
                                Rs_Rev_Det.Fields("quantity").Value = Val(.RkFlexGrid.get_TextMatrix(J, 4))
                                Rs_Rev_Det.Fields("freequantity").Value = Val(.RkFlexGrid.get_TextMatrix(J, 5))
                                Rs_Rev_Det.Fields("purchaserate").Value = Val(.RkFlexGrid.get_TextMatrix(J, 3))
                                Rs_Rev_Det.Fields("ProductPos").Value = J
                                Rs_Rev_Det.Fields("ProdPack").Value = .RkFlexGrid.get_TextMatrix(J, 2).ToString.Trim
                                Rs_Rev_Det.Fields("discountper").Value = Val(.RkFlexGrid.get_TextMatrix(J, 6))
                                Rs_Rev_Det.Fields("scheme").Value = .RkFlexGrid.get_TextMatrix(J, 8).ToString.Trim
                                Rs_Rev_Det.Fields("total").Value = Val(.RkFlexGrid.get_TextMatrix(J, 11))
                                Rs_Rev_Det.Fields("discountamount").Value = Val(.RkFlexGrid.get_TextMatrix(J, 9))
                                Rs_Rev_Det.Fields("mrp").Value = Val(.RkFlexGrid.get_TextMatrix(J, 14))
                                Rs_Rev_Det.Fields("gstprodcategory").Value = Val(.RkFlexGrid.get_TextMatrix(J, 16))
                                Rs_Rev_Det.Fields("onamt").Value = Val(.RkFlexGrid.get_TextMatrix(J, 17))
                                Rs_Rev_Det.Fields("UIDNO").Value = Val(lblvounew)
                                Rs_Rev_Det.Fields("UID").Value = Val(lblvounew)
                                Rs_Rev_Det.Fields("SeriesName").Value = lblvou
                                ' CSNO takes the digits after the prefix: Mid("JRCM42", 5) gives
                                ' "42", stored as 42.
                                Rs_Rev_Det.Fields("CSNO").Value = Val(Mid(lblvounew.Trim, lblvou.Trim.Length + 1))
                                Rs_Rev_Det.Update()
                            End If
                        Next
                    End If
                End With
            End If

            ' With GST active, every advance field is first reset to its default, so a voucher
            ' that is no longer an advance payment does not keep earlier values.
            If Sk_Mod_Req_Globalfunction.pmsGSTActive Then
                rst.Fields("isAdvancePayment").Value = 0
                rst.Fields("isInterState").Value = 0
                rst.Fields("PlaceOfSupply").Value = ""
                rst.Fields("StateOfSupply").Value = ""
                rst.Fields("ProductCode").Value = 0
                rst.Fields("ProductDescription").Value = ""
                rst.Fields("TaxPlanAdvance").Value = ""
                rst.Fields("AdvanceAmount").Value = 0
                rst.Fields("AdvanceTaxOnAmount").Value = 0
                rst.Fields("AdvanceTaxAmount").Value = 0
                ' Advance details are written only when the box is ticked and the tax amount is
                ' above zero; a zero-tax advance keeps the defaults.
                If (frmMjrl.cbAdvancePayment.Checked = True And (Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text) > 0)) Then
                    rst.Fields("isAdvancePayment").Value = 1
                    If jkfrmAdvPaymentVoucher.cbInterState.Value = True Then
                        rst.Fields("isInterState").Value = 1
                        rst.Fields("PlaceOfSupply").Value = jkfrmAdvPaymentVoucher.txtplaceofsupply.Text
                        rst.Fields("StateOfSupply").Value = jkfrmAdvPaymentVoucher.txtSupplyStateCode.Text
                    Else
                        rst.Fields("isInterState").Value = 0
                    End If
                    rst.Fields("ProductCode").Value = jkfrmAdvPaymentVoucher.txtProductCode.Text
                    rst.Fields("ProductDescription").Value = jkfrmAdvPaymentVoucher.txtProductDesc.Text
                    rst.Fields("TaxPlanAdvance").Value = jkfrmAdvPaymentVoucher.txtTaxPlan.Text
                    ' Format with "###0.00" fixes two decimals, so 1234.5 becomes "1234.50" and a
                    ' blank box becomes "0.00".
                    rst.Fields("AdvanceAmount").Value = Format(Val(jkfrmAdvPaymentVoucher.txtAmount.Text), "###0.00")
                    rst.Fields("AdvanceTaxOnAmount").Value = Format(Val(jkfrmAdvPaymentVoucher.txtOnAmount.Text), "###0.00")
                    rst.Fields("AdvanceTaxAmount").Value = Format(Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text), "###0.00")

                End If

                ' Advance tax lines for this voucher are deleted on every GST save and re-inserted
                ' below only when the advance conditions still hold.
                pms.Db.Execute("Delete * from advancetax where invtype='MJRL' AND MNO='" + Replace(LTrim(RTrim(frmMjrl.Text1.Text)), "'", "''") + "'")
                If (frmMjrl.cbAdvancePayment.Checked = True And (Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text) > 0)) Then
                    If jkfrmAdvPaymentVoucher.lblTaxDetails.text <> "" Then
                        ' lblTaxDetails holds records separated by "|PMS|", each with four ";"
                        ' parts: account, tax percent, on-amount and tax amount. For example,
                        ' "101;18;1000;180" inserts 101, 18.00, 1000.00 and 180.00. The account
                        ' goes in unquoted, as a numeric literal.
                        avsplit = Split(jkfrmAdvPaymentVoucher.lblTaxDetails.text, "|PMS|")
                        For I = LBound(avsplit) To UBound(avsplit)
                            avSplit2 = Split(avsplit(I), ";")
                            pms.Db.Execute("insert into advancetax (invtype,mno,AccountNo,TaxPercent,OnAmount,TaxAmount)values('MJRL','" + Replace(LTrim(RTrim(frmMjrl.Text1.Text)), "'", "''") + "'," + avSplit2(0) + "," + Format(Val(avSplit2(1)), "###0.00") + "," + Format(Val(avSplit2(2)), "###0.00") + "," + Format(Val(avSplit2(3)), "###0.00") + ")")
                        Next
                    End If
                End If
            End If

            ' A new row is committed with Update, while an existing row commits only the current
            ' record through UpdateBatch.
            If irec = 0 Then
                rst.Update()
            Else
                rst.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If irec = 0 Then rst.Update() Else rst.UpdateBatch(AffectEnum.adAffectCurrent)
            If Not (rst Is Nothing) Then
                If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
            End If

            ' Adjustments are saved after the header under Text1, with credit and debit lists
            ' stored under separate adjustment types.
            If .LBLCRADJ.Text.Trim <> "" Then SK_ModAdjustBill.Sk_SaveBillAdjDetail(.Text1.Text, .LBLCRADJ, SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNCR)
            If .LBLDRADJ.Text.Trim <> "" Then SK_ModAdjustBill.Sk_SaveBillAdjDetail(.Text1.Text, .LBLDRADJ, SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNDR)

            ' The advance form is closed and replaced by a fresh frmMoneyDetail. Because the
            ' parameter is ByVal, only this procedure's reference changes, not the caller's
            ' variable.
            jkfrmAdvPaymentVoucher.Close()
            jkfrmAdvPaymentVoucher = New frmMoneyDetail()

            ' Account-head rows are saved as ADD or MODIFY according to the Command3 caption. Any
            ' other caption saves nothing, but the form is still closed.
            If frmAcHeadJRl.DG.ROWCOUNT > 0 Then
                If .Command3.Text = "&Accept" Then
                    pmsAddModDelete_AcHeadGroup(frmAcHeadJRl, .Text1.Text.Trim, "ADD")
                ElseIf .Command3.Text = "&Modify" Then
                    pmsAddModDelete_AcHeadGroup(frmAcHeadJRl, .Text1.Text.Trim, "MODIFY")
                End If
                frmAcHeadJRl.close()
            End If

            ' Only a new entry (caption Accept) advances the series counter. An empty Text16
            ' passes False to the series routine and a filled one passes True.
            If .Command3.Text = "&Accept" Then
                If .Text16.Text.Trim = "" Then
                    Call pmsessgballMjournal.JK_NewMultiSeriesNo_All(.Text1, .Text16.Text, CDate(.MaskEdBox1.Text), .Text19.Text, "MJournal", "mno", "mdate", False, 0, .Handle.ToInt32, 0)
                Else
                    Call pmsessgballMjournal.JK_NewMultiSeriesNo_All(.Text1, .Text16.Text, CDate(.MaskEdBox1.Text), .Text19.Text, "MJournal", "mno", "mdate", True, 0, .Handle.ToInt32, 0)
                End If
            End If
            ' The form returns to its ready state. Focus goes to the payment mode when Check7 is
            ' ticked, to Text13 for type 3, and otherwise to Text10.
            .Check6.Checked = False
            .Command4.Text = "&Save As"
            Sk_EnableAllVchnameButton(SK_FrmMultiVoucher)
            If .Check7.Checked = True Then
                .Text3.Focus()
            ElseIf .Text14.Text = 3 Then
                .Text13.Focus()
            Else
                .Text10.Focus()
            End If
        End With
        ' Locals are released only on the path that reaches the end; validation exits return
        ' earlier.
        irec = Nothing
        rst = Nothing
        strsql = Nothing
        Rs_Rev_Det = Nothing
        lblvounew = Nothing
        lblvou = Nothing
        lblser = Nothing
        J = Nothing
        avsplit = Nothing
        I = Nothing
        avSplit2 = Nothing
        If Not (Rs_UNo Is Nothing) Then Rs_UNo.Clone()
        Rs_UNo = Nothing
    End Sub


End Module
