' Saves a multi-line journal voucher from the voucher form. It checks the header fields, then
' writes the detail lines through one of two type-specific routines, then inserts or updates the
' matching Mjournal header row over the ADO connection. When reverse charge is ticked, it rebuilds
' the reverse-charge detail rows in the DAO database from the reverse-charge form's grid. When GST
' is active, it fills the advance-payment tax fields and rebuilds the advancetax rows. Afterwards
' it saves bill adjustments and updates the account-head group link, and for a new voucher it
' requests the next series number.
Option Strict Off
Option Explicit On

Partial Module SK_ModMultiVoucher
#Region "SAVING CODE"
    ''' <summary>
    ''' Two of the forms are taken As Object, so their members are resolved at run time.
    ''' userLogProduct is replaced with a fresh list holding one entry per MSHFlexGrid1 row, the
    ''' header row included; for example, a grid with 4 rows yields 4 entries, each carrying
    ''' Val(Text1) as the voucher number.
    ''' </summary>
    Public Sub SK_AcceptMultiVoucherNo(ByVal frmMjrl As SK_FrmMultiVoucher, _
                                       ByVal jkfrmAdvPaymentVoucher As Object, _
                                       ByVal pmsFrmRevChargeVHR As Object, _
                                       ByVal mno As Object, _
                                       ByVal pmsFrmRevChargVhrobjControl As pmsFrmRevChargeVhrObjJK, _
                                       ByVal frmAcHeadJRL As Object, _
                                       Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' From here on, any statement that raises an error is skipped and execution continues with
        ' the next one, so a failed open, field write or update does not stop the remaining steps.
        On Error Resume Next
        Dim i As Integer, rs As ADODB.Recordset, stSql As String = String.Empty, uid As String = String.Empty, ser As String = String.Empty, newuid As String = String.Empty, mjSql As String = String.Empty, rs1 As Microsoft.Office.Interop.Access.Dao.Recordset, Irow As Integer, arrmmo() As String, j As Integer, arrmvalue() As String, rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        With frmMjrl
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
            ' A blank date mask reads like "  /  /    ", so once the spaces are removed only "//"
            ' is left, and that means no date was entered.
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Voucher Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub

            End If
            If Not Sk_MopExists(SK_FrmMultiVoucher) Then
                MsgBox("Please Enter Mode Of Payment ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            ' A grid with one row holds only its header row, so no detail lines have been entered
            ' yet.
            If .MSHFlexGrid1.Rows = 1 Then
                MsgBox("Please Enter Voucher Detail ???", MsgBoxStyle.Information)
                ' Option Strict Off lets the text be compared with the number 3; focus goes to
                ' Text13 only in the type-3 layout.
                If .Text14.Text = 3 Then .Text13.Focus()
                Exit Sub
            End If
            ' When advance payment is ticked, the advance-payment form is prepared and checked
            ' before anything is saved, because its values are read again in the GST block further
            ' down.
            If frmMjrl.cbAdvancePayment.Checked = True Then
                Call SK_GetMultiVoucherno(jkfrmAdvPaymentVoucher, 1, 0)
                Call jkCheckAdvancePaymentMj(frmMjrl, jkfrmAdvPaymentVoucher, 0)
            End If
            ' Val picks the detail routine: exactly 3 uses the type-3 routine, and any other
            ' value, empty text included, uses the type-1 routine.
            If Val(.Text14.Text) = 3 Then
                Sk_SaveMultiVoucherdetailType3(frmMjrl)
            Else

                Sk_SaveMultiVoucherdetailType1(frmMjrl)
            End If

            rs = New ADODB.Recordset
            ' Single quotes are doubled so that a voucher number containing an apostrophe still
            ' forms a valid SQL literal; for example, O'12 becomes O''12.
            mjSql = "Select * From Mjournal Where Mno = '" & Replace(.Text1.Text.Trim, "'", "''") & "'"
            ' A static cursor gives a usable RecordCount. i stays 0 for a new voucher and is
            ' non-zero when the voucher already exists, and that value later chooses between
            ' Update and UpdateBatch.
            rs.Open(mjSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            i = rs.RecordCount
            If i = 0 Then
                rs.AddNew()
            End If
            ' Only a new row gets its key written; an existing row keeps its stored Mno.
            If i = 0 Then rs.Fields("Mno").Value = .Text1.Text.Trim

            If Replace(.MaskEdBox1.Text, " ", "") <> "//" Then rs.Fields("Mdate").Value = .MaskEdBox1.Text
            ' With Check7 ticked, the mode-of-payment text is mapped to a one-letter code; text
            ' other than the four listed leaves MOP as it was. Without Check7, MOP is always
            ' written as C.
            If .Check7.Checked Then
                If .Text3.Text.Trim = "CASH" Then
                    rs.Fields("MOP").Value = "C"
                End If
                If .Text3.Text.Trim = "CHEQUE" Then
                    rs.Fields("MOP").Value = "H"
                End If
                If .Text3.Text.Trim = "DRAFT" Then
                    rs.Fields("MOP").Value = "D"
                End If
                If .Text3.Text.Trim = "ECS" Then
                    rs.Fields("MOP").Value = "E"
                End If
                'FOR cheque
                If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then rs.Fields("mopdate").Value = .MaskEdBox2.Text
                If .Text4.Text.Trim <> "" Then rs.Fields("MOPno").Value = .Text4.Text.Trim
                If .Text5.Text.Trim <> "" Then rs.Fields("mopbank").Value = .Text5.Text.Trim
                If .Text6.Text.Trim <> "" Then rs.Fields("moppay").Value = .Text6.Text.Trim
                If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then rs.Fields("cleardate").Value = .MaskEdBox3.Text

            Else
                rs.Fields("MOP").Value = "C"
            End If
            If .Text2.Text.Trim <> "" Then rs.Fields("Type").Value = .Text2.Text.Trim
            If .Text12.Text.Trim <> "" Then rs.Fields("narration").Value = .Text12.Text.Trim
            If .Text37.Text.Trim <> "" Then rs.Fields("Remarks1").Value = .Text37.Text.Trim
            If .Text36.Text.Trim <> "" Then rs.Fields("Remarks2").Value = .Text36.Text.Trim
            If .Text35.Text.Trim <> "" Then rs.Fields("Remarks3").Value = .Text35.Text.Trim
            If .Text34.Text.Trim <> "" Then rs.Fields("Remarks4").Value = .Text34.Text.Trim
            If .Text28.Text.Trim <> "" Then rs.Fields("Remarks5").Value = .Text28.Text.Trim
            If .Text29.Text.Trim <> "" Then rs.Fields("Remarks6").Value = .Text29.Text.Trim
            If .Text30.Text.Trim <> "" Then rs.Fields("Remarks7").Value = .Text30.Text.Trim
            If .Text31.Text.Trim <> "" Then rs.Fields("Remarks8").Value = .Text31.Text.Trim
            If .Text32.Text.Trim <> "" Then rs.Fields("Remarks9").Value = .Text32.Text.Trim
            If .Text33.Text.Trim <> "" Then rs.Fields("Remarks10").Value = .Text33.Text.Trim
            ' Val turns non-numeric label text into 0.
            rs.Fields("noofitem").Value = Val(.Label18.Text)

            ' An empty receipt number stores Null, so modifying a voucher also clears a reference
            ' that was saved earlier.
            If .txtMoneyRecieptNo.Text.Trim <> "" Then
                rs.Fields("refundref").Value = .txtMoneyRecieptNo.Text.Trim
            Else
                rs.Fields("refundref").Value = DBNull.Value
            End If

            Dim ser1 As String = String.Empty
            Dim Mn As String = String.Empty
            Dim MnLen As Integer = Nothing
            Dim Str_Len As Integer = Nothing

            Dim SrNo As Integer = 0


            ser1 = .Text1.Text
            Mn = .Text16.Text

            MnLen = Mn.Length
            Str_Len = ser1.Length

            ' The serial is the part of the voucher number after the series prefix. For example,
            ' Text1 "MJ0045" with Text16 "MJ" gives MnLen 2, so Mid starts at character 3 and
            ' returns "0045", and Val makes it 45. With an empty prefix the whole number is
            ' parsed.
            SrNo = Val(Mid(ser1, MnLen + 1, Str_Len).Trim)

            rs.Fields("seriesname").Value = Mn
            rs.Fields("csno").Value = SrNo
            rKChkExistingMJRLRCM()

            'UserLogModification
            userLogProduct = New List(Of PmsUtl.UserLogModel)()
            ' The list built here is handed back to the caller through the ByRef parameter.
            For Irow = 0 To .MSHFlexGrid1.Rows - 1
                userLogProduct.Add(New PmsUtl.UserLogModel(Val(.Text1.Text), "", 0, 0, "N", 0))
            Next

            'change on 05/04/07
            'variable addtion for REVERCE CHARGE mechanism
            If frmMjrl.cbReverserChargeBasis.Checked _
                = True Then
                ' Reverse-charge totals come from the reverse-charge form's labels.
                rs.Fields("ReverseChargeBasis").Value = 1
                ' The gross label is used when it is positive; otherwise the voucher-amount label
                ' is stored, so a recalculated tax amount still leaves a non-zero base.
                If Val(pmsFrmRevChargVhrobjControl.lblGross.Text) > 0 Then
                    rs.Fields("ReverseChargeBasisAmount").Value = Val(pmsFrmRevChargVhrobjControl.lblGross.Text)
                Else 'change on 17.05.2017
                    'how on recalib tax amount changes but revrs lines gross amt not chaneg issues so that 
                    rs.Fields("ReverseChargeBasisAmount").Value = Val(pmsFrmRevChargVhrobjControl.lbvoucheramt.Text)
                End If
                ' Same fallback for the total: lbltotAmt when positive, otherwise lbqltotAmt.
                If Val(pmsFrmRevChargVhrobjControl.lbltotAmt.Text) > 0 Then
                    rs.Fields("RevTotalAmt").Value = Val(pmsFrmRevChargVhrobjControl.lbltotAmt.Text)
                Else 'change on 17.05.2017
                    'how on recalib tax amount changes but revrs lines  amt not chaneg issues so that 
                    rs.Fields("RevTotalAmt").Value = Val(pmsFrmRevChargVhrobjControl.lbqltotAmt.Text)
                End If

                rs.Fields("Revprodtax").Value = Val(pmsFrmRevChargVhrobjControl.lbltaxamt.Text)
                rs.Fields("revroundedoff").Value = Val(pmsFrmRevChargVhrobjControl.lblroundedoff.Text)
                rs.Fields("Revproddis").Value = Val(pmsFrmRevChargVhrobjControl.lblproddisc.Text)

                With pmsFrmRevChargeVHR
                    ' The detail rows are rebuilt only when the status label reads 1; otherwise
                    ' the stored reverse-charge detail rows stay as they are.
                    If (.Lblstatus.text = 1) Then
                        stSql = ""
                        ser = "JRCM"

                        '<<<<<<<<<<<<<< SER NO LOGIC>>>>>>>>>>>>>>>>>

                        If .Label24.text <> "" Then
                            ' An ID already shown on the form is reused, so modifying a voucher
                            ' keeps its reverse-charge ID.
                            uid = .Label24.text
                        Else
                            ' The next ID is the largest numeric CSNO or UIDNO in the whole table
                            ' plus one, with JRCM in front. For example, a maximum of 17 gives
                            ' JRCM18, and a table with no rows gives JRCM1. A value of 0 is
                            ' treated as Null at this point, so IIf falls through to UIDNO.
                            stSql = "Select max(val(iif(CSNO Is null,iif(UIDNO Is null,0,UIDNO),CSNO))) As tot from mjournalrevchargedetail where isnumeric(CSNO)=True Or isnumeric(UIDNO)=True"
                            rs2 = Db.OpenRecordset(stSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If Not IsDBNull(rs2.Fields("tot").Value) Then
                                uid = ser & (rs2.Fields("tot").Value + 1)
                            Else
                                uid = ser & 1
                            End If
                            If Not rs2 Is Nothing Then
                                rs2.Close()
                            End If

                        End If

                        '<<<<<<<<<<<<<<< UPTO HERE>>>>>>>>>>>>>>>>>>>>>

                        i = 0
                        ' Existing rows for this voucher are deleted and then written again, so
                        ' saving twice does not duplicate them. The key is the mno argument
                        ' together with invtype MJRL.
                        stSql = "delete * from mjournalrevchargedetail Where sno = '" & Replace(mno & "", "'", "''") & "' and invtype='MJRL'"
                        Db.Execute(stSql)

                        stSql = "select * from mjournalrevchargedetail where sno='" & Replace(mno & "", "'", "''") & "' and invtype='MJRL'"
                        rs1 = Db.OpenRecordset(stSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        ' Row 0 is the grid header. A row is written only when column 12 holds a
                        ' product number, and ProductPos records the grid row index.
                        For Irow = 1 To .RkFlexGrid.Rows - 1
                            If .RkFlexGrid.TextMatrix(Irow, 12) <> "" Then
                                rs1.AddNew()
                                rs1.Fields("sno").Value = mno
                                ' The voucher date was checked as non-blank at the top, so CDate
                                ' receives an entered date.
                                rs1.Fields("Revdate").Value = CDate(frmMjrl.MaskEdBox1.Text)
                                rs1.Fields("invtype").Value = "MJRL"
                                rs1.Fields("pno1").Value = Val(.RkFlexGrid.TextMatrix(Irow, 12))
                                rs1.Fields("taxplan").Value = .RkFlexGrid.TextMatrix(Irow, 7).ToString.Trim
                                rs1.Fields("taxamt").Value = Val(.RkFlexGrid.TextMatrix(Irow, 10))
                                rs1.Fields("batchno").Value = .RkFlexGrid.TextMatrix(Irow, 1).ToString.Trim
                                rs1.Fields("quantity").Value = Val(.RkFlexGrid.TextMatrix(Irow, 4))
                                rs1.Fields("freequantity").Value = Val(.RkFlexGrid.TextMatrix(Irow, 5))
                                rs1.Fields("purchaserate").Value = Val(.RkFlexGrid.TextMatrix(Irow, 3))
                                rs1.Fields("ProductPos").Value = Irow
                                rs1.Fields("ProdPack").Value = .RkFlexGrid.TextMatrix(Irow, 2).ToString.Trim
                                rs1.Fields("discountper").Value = Val(.RkFlexGrid.TextMatrix(Irow, 6))
                                rs1.Fields("scheme").Value = .RkFlexGrid.TextMatrix(Irow, 8).ToString.Trim
                                rs1.Fields("total").Value = Val(.RkFlexGrid.TextMatrix(Irow, 11))
                                rs1.Fields("discountamount").Value = Val(.RkFlexGrid.TextMatrix(Irow, 9))
                                rs1.Fields("mrp").Value = Val(.RkFlexGrid.TextMatrix(Irow, 14))
                                rs1.Fields("gstprodcategory").Value = Val(.RkFlexGrid.TextMatrix(Irow, 16))
                                rs1.Fields("onamt").Value = Val(.RkFlexGrid.TextMatrix(Irow, 17))
                                rs1.Fields("UIDNO").Value = uid
                                rs1.Fields("UID").Value = uid
                                rs1.Fields("SeriesName").Value = ser
                                ' CSNO is the numeric tail of the ID after the series prefix; for
                                ' example, JRCM18 gives Mid from character 5, which is 18.
                                rs1.Fields("CSNO").Value = Val(Mid(LTrim(RTrim(uid)), ser.Trim.Length + 1))
                                rs1.Update()
                            End If

                        Next
                    End If
                End With
            End If


            ' Every advance field is first reset to a neutral value, so a voucher that no longer
            ' carries an advance is saved without its old advance data.
            If pmsGSTActive = True Then
                rs.Fields("isAdvancePayment").Value = 0
                rs.Fields("isInterState").Value = 0
                rs.Fields("PlaceOfSupply").Value = ""
                rs.Fields("StateOfSupply").Value = ""
                rs.Fields("ProductCode").Value = 0
                rs.Fields("ProductDescription").Value = ""
                rs.Fields("TaxPlanAdvance").Value = ""
                rs.Fields("AdvanceAmount").Value = 0
                rs.Fields("AdvanceTaxOnAmount").Value = 0
                rs.Fields("AdvanceTaxAmount").Value = 0
                ' Advance data is written only when advance payment is ticked and the tax amount
                ' is positive; an inter-state advance also records the place and state of supply.
                If frmMjrl.cbAdvancePayment.Checked = True And Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text) > 0 Then
                    rs.Fields("isAdvancePayment").Value = 1
                    If jkfrmAdvPaymentVoucher.cbInterState.Value = True Then
                        rs.Fields("isInterState").Value = 1
                        rs.Fields("PlaceOfSupply").Value = jkfrmAdvPaymentVoucher.txtplaceofsupply.Text
                        rs.Fields("StateOfSupply").Value = jkfrmAdvPaymentVoucher.txtSupplyStateCode.Text
                    Else
                        rs.Fields("isInterState").Value = 0
                    End If
                    rs.Fields("ProductCode").Value = jkfrmAdvPaymentVoucher.txtProductCode.Text
                    rs.Fields("ProductDescription").Value = jkfrmAdvPaymentVoucher.txtProductDesc.Text
                    rs.Fields("TaxPlanAdvance").Value = jkfrmAdvPaymentVoucher.txtTaxPlan.Text
                    ' Format keeps two decimals; for example, 1234.5 is stored as 1234.50.
                    rs.Fields("AdvanceAmount").Value = Format(Val(jkfrmAdvPaymentVoucher.txtAmount.Text), "###0.00")
                    rs.Fields("AdvanceTaxOnAmount").Value = Format(Val(jkfrmAdvPaymentVoucher.txtOnAmount.Text), "###0.00")
                    rs.Fields("AdvanceTaxAmount").Value = Format(Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text), "###0.00")
                End If


                ' The advancetax rows for this voucher are always removed, and are inserted again
                ' only when an advance with tax applies.
                Db.Execute("Delete * from advancetax where invtype='MJRL' AND MNO='" & Replace(.Text1.Text.Trim, "'", "''") & "'")
                If frmMjrl.cbAdvancePayment.Checked = True And Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text) > 0 Then
                    If jkfrmAdvPaymentVoucher.lblTaxDetails.text <> "" Then
                        ' lblTaxDetails holds records separated by "|PMS|", and each record holds
                        ' fields separated by ";" in the order account, percent, on-amount, tax.
                        ' For example, 101;18;1000;180 inserts AccountNo 101, TaxPercent 18.00,
                        ' OnAmount 1000.00 and TaxAmount 180.00.
                        arrmmo = Split(jkfrmAdvPaymentVoucher.lblTaxDetails.text, "|PMS|")
                        For j = LBound(arrmmo) To UBound(arrmmo)
                            arrmvalue = Split(arrmmo(j), ";")
                            Db.Execute("insert into advancetax (invtype,mno,AccountNo,TaxPercent,OnAmount,TaxAmount)values('MJRL','" & Replace(LTrim(RTrim(.Text1.Text)), "'", "''") & "'," & Val(arrmvalue(0)) & "," & Format(Val(arrmvalue(1)), "###0.00") & "," & Format(Val(arrmvalue(2)), "###0.00") & "," & Format(Val(arrmvalue(3)), "###0.00") & ")")
                        Next
                    End If

                End If
            End If

            ' A new row is committed with Update and an existing row with UpdateBatch on the
            ' current record. i is also set back to 0 inside the reverse-charge branch whenever
            ' the status label reads 1, so in that case Update is used.
            If i = 0 Then
                rs.Update()
            Else
                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            ' The connection-level recordset is closed only while it is open; a State of 1 means
            ' open.
            If Not rs Is Nothing Then
                If rs.State = 1 Then rs.Close()
            End If

            'End functionality on 05/04/07
            If .LBLCRADJ.Text.Trim <> "" Then
                ' Credit and debit adjustments are saved separately, each tagged with its own
                ' adjustment type, and only when their label is not blank.
                Call Sk_SaveBillAdjDetail(.Text1.Text, .LBLCRADJ, ADJ_TYPE.ADJ_MJRNCR)
            End If
            If .LBLDRADJ.Text.Trim <> "" Then
                Call Sk_SaveBillAdjDetail(.Text1.Text, .LBLDRADJ, ADJ_TYPE.ADJ_MJRNDR)
            End If

            ' The advance-payment form is closed and a new instance is assigned to the parameter.
            ' Because the parameter is passed ByVal, this new instance exists only inside this
            ' call.
            jkfrmAdvPaymentVoucher.Close()
            jkfrmAdvPaymentVoucher = New frmMoneyDetail

            ' The account-head group link is written only when the head grid has rows, using ADD
            ' or MODIFY according to the caption of the save button.
            If frmAcHeadJRL.DG.ROWCOUNT > 0 Then
                If .Command3.Text = "&Accept" Then
                    mdlAcGroupHeadSelection.pmsAddModDelete_AcHeadGroup(frmAcHeadJRL, .Text1.Text.Trim, "ADD")
                ElseIf .Command3.Text = "&Modify" Then
                    mdlAcGroupHeadSelection.pmsAddModDelete_AcHeadGroup(frmAcHeadJRL, .Text1.Text.Trim, "MODIFY")
                End If
            End If

            ' Only a newly accepted voucher requests the next series number; a modified voucher
            ' just returns focus to the voucher number.
            If .Command3.Text = "&Accept" Then
                '25-02-2020
                If .Text16.Text.Trim = "" Then
                    ' With a blank series name the eighth argument is False; the call below passes
                    ' True when a series name is present.
                    pmsessgballMjournal.JK_NewMultiSeriesNo_All(.Text1, _
                                                                .Text16.Text, _
                                                                CDate(.MaskEdBox1.Text), _
                                                                .Text19.Text, _
                                                                "MJournal", _
                                                                "mno", _
                                                                "mdate", _
                                                                False, _
                                                                0, _
                                                                .Handle.ToInt32, _
                                                                0)
                Else
                    pmsessgballMjournal.JK_NewMultiSeriesNo_All(.Text1, _
                                                                .Text16.Text, _
                                                                CDate(.MaskEdBox1.Text), _
                                                                .Text19.Text, _
                                                                "MJournal", _
                                                                "mno", _
                                                                "mdate", _
                                                                True, _
                                                                0, _
                                                                .Handle.ToInt32, _
                                                                0)

                End If

                'END 25-02-2020
                If .Check7.Checked Then
                    ' Focus moves to the first field of the next entry: the payment mode when
                    ' Check7 is ticked, otherwise the detail entry field that matches the voucher
                    ' type.
                    .Text3.Focus()
                Else
                    If .Text14.Text = 3 Then
                        .Text13.Focus()
                    Else
                        .Text10.Focus()
                        GoTo DGGGG
                    End If
                End If
            Else
                .Text1.Focus()
            End If
DGGGG:
        End With
        ' Local references are released here; rs2 is closed again if it is still assigned.
        i = 0
        rs = Nothing
        stSql = Nothing
        rs1 = Nothing
        uid = Nothing
        ser = Nothing
        newuid = Nothing
        Irow = 0
        arrmmo = Nothing
        j = 0
        arrmvalue = Nothing
        If Not rs2 Is Nothing Then
            rs2.Close()
        End If
        rs2 = Nothing
        mjSql = Nothing
    End Sub
#End Region
End Module
