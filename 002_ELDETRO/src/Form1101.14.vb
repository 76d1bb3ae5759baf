' Handles key presses in the sale quantity box by checking the key against a chain of independent
' If blocks, so one key press can trigger more than one block. The two largest blocks fill the
' scheme box Text42 automatically. It can take the scheme from the newest purchase or transfer-in
' line for the product and batch, with opening stock as a fallback. Or it can take it from the
' scheme table for the bill date, depending on the "autoschemesalefrom" parameter. F2 opens a
' quantity detail panel, and F3 copies rate, tax plan, scheme and discounts back from whichever
' detail panel is showing. Other keys move focus, convert boxes to pieces, return a pack, or open
' the multi-unit panel.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports AxMSHierarchicalFlexGridLib
Imports DateFormatDll.Module1
Imports ELDETRO.PmsUtl
Imports ELDETRO.pmsCommonModCollection
Imports Microsoft.Office.Interop.Access

Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        ' Any failing statement is skipped and execution goes on with the next one, so later
        ' blocks still run with whatever values earlier lines left behind.
        On Error Resume Next

        Dim c As String = String.Empty
        Dim mq As Integer
        Dim Dlpchk As Integer
        Dim mmrp As MsgBoxResult
        Dim mh As Double
        Dim p As Double
        Dim OMAX As Double
        Dim lb1 As Double
        Dim lb As Double
        Dim TRUESCH As String = String.Empty
        Dim tDate As String = String.Empty
        Dim pDate As String = String.Empty
        Dim ValidPurchase As Integer
        Dim ValidTransferIn As Integer
        Dim rst As Object
        Dim RsTDate As Object
        Dim RsPurDate As Dao.Recordset
        Dim SSno As String = String.Empty
        Dim strSQL1 As String = String.Empty
        Dim sSQL_S0_Pno As String = String.Empty
        Dim sSQL_P As String = String.Empty
        Dim sSQL_T As String = String.Empty
        Dim RsTOUT As Dao.Recordset
        Dim CPno As String = String.Empty
        Dim PurDate As String = String.Empty
        Dim TOUTDate As String = String.Empty
        Dim intPos As Integer
        Dim pcode As Integer
        Dim strPartyCode As String = String.Empty
        Dim dpno As Integer
        Dim m_lngPno As Object
        Dim DETAILS1 As String

        ' Keys.Next is PageDown. The Cancel flag of the new CancelEventArgs is never read, so
        ' Command1_Click runs whatever the validation decides.
        If eventArgs.KeyCode = Keys.Next And Not eventArgs.Control Then
            Text23_Validating(Text23, New System.ComponentModel.CancelEventArgs())
            Command1_Click(Command1, New System.EventArgs())
        End If
        ' Keys.Prior is PageUp.
        If eventArgs.KeyCode = Keys.Prior And Not eventArgs.Control Then
            Me.TextPrd.Focus()
        End If
        Dim ig As Integer
        Dim lb2 As Integer
        Dim ssdate1 As String = String.Empty
        Dim M_C_PACK As Object
        Dim intLen As Integer
        Dim PrdCode As Integer

        '*************** KEY- D ( RETURN C-PACK )***************************
        If Not eventArgs.Control And eventArgs.KeyCode = Keys.D Then
            ' ssdate1 is cleared before the call, and whatever it holds afterwards is kept in
            ' Text51.Tag beside the returned pack.
            ssdate1 = ""

            M_C_PACK = PmsUtl.SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Text8, ssdate1, "SALE")
            Text51.Text = M_C_PACK

            Text51.Tag = ssdate1

        End If

        '*************** KEY- SHIFT+ SPACEBAR ( QUANTITY SCHEME )***************************
        If eventArgs.Shift And eventArgs.KeyCode = Keys.Space Then
            ' The quantity scheme helper runs only when Text19 is zero or non-numeric (Val gives
            ' 0). Any non-zero value already there blocks it.
            If Val(Text19.Text) <> 0 Then
            Else
                Call P_QtyScheme_Sale(Me, Val(Me.TextPrd.AccessibleDescription), Val(Text23.Text), Text6.Text, Cutting(TextParty), Text13.Text, Text23, Text19)
            End If

        End If

        DETAILS1 = String.Empty
        '*************** KEY- CTRL+D OR F11 ( AUTO SCHEME )***************************

        If eventArgs.Control And eventArgs.KeyCode = Keys.D Or eventArgs.KeyCode = Keys.F11 Then
            ' A positive Text41 value moves into the rate box Text8 and its Tag. Text41 is then
            ' cleared and Text19 reset before the scheme is looked up.
            If Val(Me.Text41.Text) > 0 Then Me.Text8.Text = CStr(pms.DecimalUpto24Num(Me.Text41.Text)) : Me.Text8.Tag = Me.Text8.Text
            Me.Text41.Text = ""
            Me.Text19.Text = "0"
            Me.Text42.Focus()
            Me.Text42.SelectAll()
            ' dpno starts at 1 and changes only when the source-2 query finds a row. Dlpchk stays
            ' 0 otherwise, so the final "+" check still fails.
            dpno = 1

            If GetParameterDataTable("schemeautosale", False, 0) = False Then

                '**** AUTOSCHEMESALEFROM-1 :: PICK FROM TRANSFERIN OR PURCHASE
                '**** AUTOSCHEMESALEFROM-2 :: PICK FROM WHAT IS ENTERED IN ITEM MASTER

                If GetParameterDataTable("autoschemesalefrom", False, 0) = 1 Then

                    ' The party code is the text after the last space of TextParty. For example,
                    ' "CITY MEDICALS 45" gives "45". A non-numeric tail fails the Integer
                    ' conversion, and that error is skipped.
                    intLen = 0
                    strPartyCode = TextParty.Text
                    pcode = 0
                    If strPartyCode <> "" Then
                        intPos = strPartyCode.LastIndexOf(" ") + 1
                        pcode = strPartyCode.Substring(intPos)
                    End If

                    strPartyCode = TextPrd.Text
                    ' With no product chosen, the whole handler ends here.
                    If strPartyCode = "" Then Exit Sub

                    Dim RsStockOpening As Dao.Recordset
                    Dim RsPur As Dao.Recordset
                    PrdCode = Val(TextPrd.AccessibleDescription)
                    CPno = strPartyCode.Trim()

                    ' Single quotes are doubled so the batch number can sit inside the quoted SQL
                    ' literals below. For example, A'1 becomes A''1.
                    Dim BT_NO As String = Text13.Text.Trim().Replace("'", "''")

                    ' Three recordsets for the same product and batch: opening stock, purchase
                    ' lines and transfer-in lines. The last two are sorted by the numeric value of
                    ' sno, so MoveLast reaches the highest-numbered line.
                    sSQL_S0_Pno = "select prodstockopening.* from prodstockopening where (pno1=" & PrdCode.ToString.Trim & " and batchno='" & BT_NO.Trim & "')"
                    RsStockOpening = pms.Db.OpenRecordset(sSQL_S0_Pno, Dao.RecordsetTypeEnum.dbOpenDynaset)

                    sSQL_P = "select purchasedetail.* from purchasedetail where (pno1=" & PrdCode.ToString.Trim & " and batchno='" & BT_NO.Trim & "') order by val(sno)"
                    RsPur = pms.Db.OpenRecordset(sSQL_P, Dao.RecordsetTypeEnum.dbOpenDynaset)

                    sSQL_T = "select transferindetail.* from transferindetail where (pno1=" & PrdCode.ToString.Trim & " and batchno='" & BT_NO.Trim & "') order by val(sno)"
                    RsTOUT = pms.Db.OpenRecordset(sSQL_T, Dao.RecordsetTypeEnum.dbOpenDynaset)


                    ' ValidPurchase and ValidTransferIn become 1 when no matching line exists.
                    ' Only when both are 1 does opening stock supply the scheme.
                    ValidPurchase = 0

                    ' The count is used only to test for at least one matching line.
                    If RsPur.RecordCount > 0 Then
                        RsPur.MoveLast(0)
                        ' The sno of the newest purchase line is used to read its header date from
                        ' the purchase table. pDate stays empty if that date is null.
                        If IsDBNull(RsPur.Fields("sno").Value) Then SSno = "" Else SSno = RsPur.Fields("sno").Value

                        PurDate = "select purchase.sdate as pdate from purchase where sno ='" & SSno.Trim().Replace("'", "''") & "'"
                        RsPurDate = pms.Db.OpenRecordset(PurDate, Dao.RecordsetTypeEnum.dbOpenDynaset)

                        If Not IsDBNull(RsPurDate.Fields("pdate").Value) Then pDate = RsPurDate.Fields("pdate").Value
                    Else
                        ValidPurchase = 1
                    End If

                    ValidTransferIn = 0

                    If RsTOUT.RecordCount > 0 Then
                        RsTOUT.MoveLast(0)
                        ' The transfer-in path repeats the purchase lookup: the newest line's sno
                        ' finds the transfer-in header date.
                        rst = RsTOUT.Fields("sno").Value
                        TOUTDate = "select transferin.sdate as tdate from transferin where sno ='" & rst.ToString.Trim().Replace("'", "''") & "'"

                        RsTDate = pms.Db.OpenRecordset(TOUTDate, Dao.RecordsetTypeEnum.dbOpenDynaset)

                        If Not IsDBNull(RsTDate.Fields("tdate").Value) Then tDate = RsTDate.Fields("tdate").Value
                    Else
                        ValidTransferIn = 1
                    End If

                    ' pDate and tDate are strings, so this is a text comparison, not a date
                    ' comparison. Purchase wins ties, including when both are empty. If only
                    ' transfer-in lines exist, the empty pDate sorts lower and the transfer-in
                    ' branch runs.
                    If pDate >= tDate Then
                        If RsPur.RecordCount > 0 Then
                            RsPur.MoveLast(0)
                            ' Scheme text is chosen in order: falsescheme, then scheme, then a
                            ' billed+free ratio built from the quantities when qtyfree is
                            ' positive.
                            If RsPur.Fields("falsescheme").Value.ToString.Length > 0 Then
                                TRUESCH = RsPur.Fields("falsescheme").Value
                            ElseIf RsPur.Fields("scheme").Value.ToString.Length > 0 Then
                                TRUESCH = RsPur.Fields("scheme").Value
                            Else
                                If RsPur.Fields("qtyfree").Value > 0 Then
                                    ' If either quantity is whole, both are truncated and the
                                    ' ratio is reduced. Otherwise both are kept, rounded to two
                                    ' decimals.
                                    If Int(RsPur.Fields("qtybilled").Value) = RsPur.Fields("qtybilled").Value Or Int(RsPur.Fields("qtyfree").Value) = RsPur.Fields("qtyfree").Value Then
                                        mh = Int(RsPur.Fields("qtybilled").Value)
                                        p = Int(RsPur.Fields("qtyfree").Value)
                                        If mh < p Then OMAX = mh Else OMAX = p
                                        ' When billed is a multiple of free, the ratio becomes
                                        ' billed/free to 1. For example, 12 billed with 2 free
                                        ' gives 6+1.
                                        If mh Mod p = 0 Then mh = mh / p : p = 1
                                        lb1 = mh
                                        lb = p
                                        ' Otherwise each divisor from 2 up to the smaller quantity
                                        ' divides both values if it divides both. For example, 10
                                        ' and 4: 2 divides both, giving 5 and 2, and 3 and 4 then
                                        ' divide neither, so the result is 5+2.
                                        For lb2 = 2 To OMAX
                                            If lb1 Mod lb2 = 0 And lb Mod lb2 = 0 Then lb1 /= lb2 : lb /= lb2 Else Continue For
                                        Next
                                    Else
                                        ' The "#####0.#0" format rounds to two decimals before
                                        ' CDbl turns the text back into a number.
                                        lb1 = CDbl(Format(Val(RsPur.Fields("qtybilled").Value.ToString), "#####0.#0"))
                                        lb = CDbl(Format(Val(RsPur.Fields("qtyfree").Value.ToString), "#####0.#0"))
                                    End If
                                    ' A scheme is written only when both parts are positive, as
                                    ' "billed+free".
                                    If lb1 > 0 And lb > 0 Then
                                        TRUESCH = Val(lb1).ToString.Trim() & "+" & Val(lb).ToString.Trim()
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Mirrors the purchase branch, using the newest transfer-in line.
                        If RsTOUT.RecordCount > 0 Then
                            RsTOUT.MoveLast(0)
                            If RsTOUT.Fields("falsescheme").Value.ToString.Length > 0 Then
                                TRUESCH = RsTOUT.Fields("falsescheme").Value
                            ElseIf RsTOUT.Fields("scheme").Value.ToString.Length > 0 Then
                                TRUESCH = RsTOUT.Fields("scheme").Value
                            Else
                                If RsTOUT.Fields("qtyfree").Value > 0 Then
                                    If Int(RsTOUT.Fields("qtybilled").Value) = RsTOUT.Fields("qtybilled").Value Or Int(RsTOUT.Fields("qtyfree").Value) = RsTOUT.Fields("qtyfree").Value Then
                                        mh = Int(RsTOUT.Fields("qtybilled").Value.ToString)
                                        p = Int(RsTOUT.Fields("qtyfree").Value.ToString)
                                        If mh < p Then OMAX = mh Else OMAX = p
                                        If mh Mod p = 0 Then mh = mh / p : p = 1
                                        lb1 = mh
                                        lb = p
                                        For lb2 = 2 To OMAX
                                            If lb1 Mod lb2 = 0 And lb Mod lb2 = 0 Then lb1 /= lb2 : lb /= lb2 Else Continue For
                                        Next
                                    Else
                                        lb1 = CDbl(Format(Val(RsTOUT.Fields("qtybilled").Value.ToString), "#####0.#0"))
                                        lb = CDbl(Format(Val(RsTOUT.Fields("qtyfree").Value.ToString), "#####0.#0"))
                                    End If
                                    If lb1 > 0 And lb > 0 Then
                                        TRUESCH = Val(lb1).ToString.Trim() & "+" & Val(lb).ToString.Trim()
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With neither purchase nor transfer-in lines, the first opening-stock row's
                    ' scheme replaces any earlier result, and a null scheme gives an empty string.
                    If ValidPurchase = 1 And ValidTransferIn = 1 Then
                        If Not IsDBNull(RsStockOpening.Fields("scheme").Value) Then
                            TRUESCH = RsStockOpening.Fields("scheme").Value
                        Else
                            TRUESCH = ""
                        End If
                    Else
                    End If

                    ' Written even when empty, so an empty result clears Text42.
                    Text42.Text = TRUESCH.ToString.Trim()

                    Me.Text42.Focus()
                    Me.Text42.SelectAll()

                ElseIf GetParameterDataTable("autoschemesalefrom", False, 0) = 2 Then

                    ' mq is never assigned in this handler, so it is 0, (mq = 100) = False is
                    ' True, and this block always runs.
                    If mq = 100 = False Then

                        strPartyCode = TextPrd.Text
                        If strPartyCode = "" Then Exit Sub
                        m_lngPno = Val(TextPrd.AccessibleDescription)
                        ' A blank bill date or a positive Text41 ends the handler. Text41 was
                        ' already cleared above.
                        If DateFormatDll.Module1.IsMaskDateBlank(Text6) Then Exit Sub
                        If Val(Me.Text41.Text) > 0 Then Exit Sub

                        ' The date is converted back to text through CDate. The Mid calls take
                        ' characters 4-5, 1-2 and 7-10, turning dd/mm/yyyy text into mm-dd-yyyy
                        ' inside # delimiters for the Access query. This relies on two-digit day
                        ' and month.
                        PurDate = CDate(Text6.Text)
                        pms.mytemp = Nothing
                        ' A scheme matches the product (pnoon) when the date lies in its from-to
                        ' range, either end is open, or both are null. Sorting by orderby
                        ' descending puts the highest orderby first, and that row is used.
                        strSQL1 = "select scheme.* from scheme where ((#" & Mid(PurDate, 4, 2) & "-" & Mid(PurDate, 1, 2) & "-" & Mid(PurDate, 7, 4) & "# between from and to) or " & _
                                                              "(#" & Mid(PurDate, 4, 2) & "-" & Mid(PurDate, 1, 2) & "-" & Mid(PurDate, 7, 4) & "# <= to and from=null) or " & _
                                                              "(#" & Mid(PurDate, 4, 2) & "-" & Mid(PurDate, 1, 2) & "-" & Mid(PurDate, 7, 4) & "# >= from and to=null) or " & _
                                                              "(from=null and to=null)) and pnoon=" & m_lngPno.ToString.Trim() & " order by orderby desc "

                        pms.mytemp = pms.Db.OpenRecordset(strSQL1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        ' With no matching scheme the handler ends, leaving Text42 as it was.
                        If pms.mytemp.RecordCount > 0 Then

                            ' scheme1 and scheme2 become the two parts of the scheme, and a null
                            ' part counts as 0.
                            If Not IsDBNull(pms.mytemp.Fields("scheme1").Value) Then
                                dpno = pms.mytemp.Fields("scheme1").Value
                            Else
                                dpno = 0
                            End If
                            If Not IsDBNull(pms.mytemp.Fields("scheme2").Value) Then
                                Dlpchk = pms.mytemp.Fields("scheme2").Value
                            Else
                                Dlpchk = 0
                            End If
                        Else
                            Exit Sub
                        End If

                    Else
                    End If
                    ' Both parts must be positive. For example, scheme1 10 and scheme2 1 give
                    ' "10+1".
                    If dpno > 0 And Dlpchk > 0 Then

                        Text42.Text = dpno.ToString.Trim() & "+" & Dlpchk.ToString.Trim()
                        Text42.Focus()
                        Me.Text42.SelectAll()

                    End If

                End If

            End If

        End If

        '*************** KEY- CTRL+E ( BOX  IN PCS)***************************

        If eventArgs.Control And eventArgs.KeyCode = Keys.E Then
            ' Ctrl+E needs a product. CShort rounds the quantity, and a value past the Short range
            ' raises an error that is skipped, leaving Text23 unchanged.
            c = TextPrd.Text
            If c = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            ig = Val(TextPrd.AccessibleDescription)
            Text23.Text = CStr(pms.ConvertToPcs(ig, CShort(Val(Text23.Text))))
        End If

        '*************** KEY- F2 (ITEM DETAIL)***************************
        If eventArgs.KeyCode = Keys.F2 And asFrameF2.Visible = False Then

            ' The other detail panel is hidden first, so F3 below finds at most one panel showing.
            ' F2 does nothing while asFrameF2 is already open.
            PmsSaleQuantityF2F3.Visible = False
            asLoadSaleQtyF2(Me, asFrameF2, asGridQtyF2, "toutautoshowqtyf2", Text23, eventArgs)
        End If

        '*************** KEY- CTRL+F (DISCOUNT PLAN)***************************
        If eventArgs.Control And eventArgs.KeyCode = Keys.F Then

            ' Ctrl+F needs a product before the discount scheme helper runs.
            c = TextPrd.Text
            If c = "" Then Exit Sub

            Call DistributionSchemeChangeOrder(Me, 0)

        End If

        Dim SCHM As String = String.Empty
        Dim CHK2 As String = String.Empty
        Dim SCH As String = String.Empty
        Dim SCH1 As String = String.Empty
        Dim ch1 As String = String.Empty
        Dim ch2 As String = String.Empty
        Dim ssr1 As String = String.Empty
        Dim SSR21 As String = String.Empty
        Dim SSR22 As String = String.Empty


        '*************** KEY- F3 (SCHEME)***************************
        If Not eventArgs.Control And eventArgs.KeyCode = Keys.F3 Then

            ' F3 copies from the asFrameF2 grid when it is visible, otherwise from
            ' PmsSaleQuantityF2F3 when that is visible. If neither is showing, nothing is copied.
            If asFrameF2.Visible = True Then

                ' Grid cell (1,2) holds the scheme, and "No Scheme" becomes empty. CHK2 and SCH1
                ' feed Text8 and Combo10, the same boxes the other panel fills from its rate and
                ' tax-plan labels.
                If asGridQtyF2.get_TextMatrix(1, 2) = "No Scheme" Then
                    SCHM = ""
                Else
                    SCHM = asGridQtyF2.get_TextMatrix(1, 2)
                End If

                CHK2 = asGridQtyF2.get_TextMatrix(2, 2)
                SCH = asGridQtyF2.get_TextMatrix(4, 2)
                SCH1 = asGridQtyF2.get_TextMatrix(0, 6)
                ch1 = asGridQtyF2.get_TextMatrix(1, 6)
                ch2 = asGridQtyF2.get_TextMatrix(3, 6)
                ssr1 = asGridQtyF2.get_TextMatrix(4, 6)

                ' A value shaped like a(b) is split. For example, "12(3.5)" puts 12 in txtRsQty
                ' and 3.5 in Text56, because Val stops at the closing parenthesis.
                If ch2.Trim() <> "" AndAlso InStr(ch2, "(") > 0 Then
                    SSR21 = Val(Mid(ch2, 1, InStr(ch2, "(") - 1))
                    SSR22 = Val(Mid(ch2, InStr(ch2, "(") + 1, Len(ch2) - 1))
                    ch2 = SSR22
                End If

                If SSR21.Trim() <> "" Then Me.txtRsQty.Text = SSR21
                If ch2.Trim() <> "" Then Me.Text56.Text = ch2
                If ssr1.Trim() <> "" Then Me.txtDisAmt.Text = ssr1

                ' This reads as (Val(Text43) = Val(ch1)) = False, meaning the MRPs differ. Only
                ' then is the user asked. Answering No skips the rate, tax plan and scheme copy,
                ' but the discount fields below are still filled.
                If (Val(Text43.Text) = Val(ch1) = False) And (ch1 <> "") Then
                    mmrp = MsgBox("Previous Mrp is Different from Current Mrp! " & vbCr & " Continue ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If mmrp = vbYes Then
                        If Val(CHK2) > 0 Then Me.Text8.Text = CStr(pms.DecimalUpto24Num(CHK2))
                        If SCH1.Trim().Length > 0 Then Combo10.Text = SCH1
                        ' The scheme is copied only when it contains "+".
                        If InStr(SCHM, "+") > 0 Then Me.Text42.Text = SCHM : Me.Text42.Focus() : Me.Text42.SelectAll()
                    End If
                Else
                    If Val(CHK2) > 0 Then Me.Text8.Text = CStr(pms.DecimalUpto24Num(CHK2))
                    If SCH1.Trim().Length > 0 Then Combo10.Text = SCH1
                    If InStr(SCHM, "+") > 0 Then Me.Text42.Text = SCHM : Me.Text42.Focus() : Me.Text42.SelectAll()
                End If

                pnlDiscConv.Visible = True
                pnlMultiDisc.Visible = True
                pnlMultiDisc.BringToFront()

                ' A discount scheme with 2, 3 or 4 "+"-separated parts fills boxes 4 onward in
                ' order. For example, "5+2+1" fills boxes 4-6 and leaves box 7 with its old value.
                ' Any other part count changes no box.
                If Split(SCH, "+").Length = 2 Then
                    txtDiscCommon(4).Text = Split(SCH, "+").GetValue(0)
                    txtDiscCommon(5).Text = Split(SCH, "+").GetValue(1)
                ElseIf Split(SCH, "+").Length = 3 Then
                    txtDiscCommon(4).Text = Split(SCH, "+").GetValue(0)
                    txtDiscCommon(5).Text = Split(SCH, "+").GetValue(1)
                    txtDiscCommon(6).Text = Split(SCH, "+").GetValue(2)
                ElseIf Split(SCH, "+").Length = 4 Then
                    txtDiscCommon(4).Text = Split(SCH, "+").GetValue(0)
                    txtDiscCommon(5).Text = Split(SCH, "+").GetValue(1)
                    txtDiscCommon(6).Text = Split(SCH, "+").GetValue(2)
                    txtDiscCommon(7).Text = Split(SCH, "+").GetValue(3)
                End If

                If SCH <> "" Then
                    ' Text32 is recomputed from the sale plan and all four discount boxes,
                    ' including any value left from before.
                    Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
                End If

                asFrameF2.Visible = False
                ' Leaving here skips Shift+F12, batch creation, the Up and M keys, and the
                ' clearing block for this key press.
                Exit Sub
            Else

                If PmsSaleQuantityF2F3.Visible = True Then

                    ' The panel path has no MRP check. It copies rate and tax plan, and copies the
                    ' scheme unless it reads "no scheme" in any letter case.
                    Me.Text8.Text = PmsSaleQuantityF2F3.lblRate.Text
                    Combo10.Text = PmsSaleQuantityF2F3.lblTaxPlan.Text
                    If PmsSaleQuantityF2F3.lblScheme.Text.ToUpper <> "NO SCHEME" Then
                        Me.Text42.Text = PmsSaleQuantityF2F3.lblScheme.Text
                    End If

                    ' All four discounts are always copied, and Val turns non-numeric labels into
                    ' 0.
                    txtDiscCommon(4).Text = Val(PmsSaleQuantityF2F3.lblDis1.Text)
                    txtDiscCommon(5).Text = Val(PmsSaleQuantityF2F3.lblDis2.Text)
                    txtDiscCommon(6).Text = Val(PmsSaleQuantityF2F3.lblDis3.Text)
                    txtDiscCommon(7).Text = Val(PmsSaleQuantityF2F3.lblDis4.Text)


                    Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
                    PmsSaleQuantityF2F3.Visible = False

                End If

            End If
        End If

        '##########################################################################################################
        If eventArgs.Shift And eventArgs.KeyCode = Keys.F12 Then
            Me.Text57.Focus()
        End If

        ' Runs for every key press that reaches this point. It receives only the Shift state and
        ' the key code.
        Call asCreateBatchTOUT(eventArgs.Shift, eventArgs.KeyCode, False)

        If eventArgs.KeyCode = Keys.Up Then Text8.Focus()

        ' M is not checked for modifiers, so it also fires with Ctrl or Shift held down.
        If eventArgs.KeyCode = Keys.M Then

            Dim MultiUnit_Uc As New pmsClsMultiUnit_UC
            Dim strOnExit As String = String.Empty


            ' The panel's exit target is the first of Text19, Text45 and Text32 that has TabStop
            ' set, otherwise Text1.
            If Text19.TabStop = True Then
                strOnExit = Text19.Name
            ElseIf Text45.TabStop = True Then
                strOnExit = Text45.Name
            ElseIf Text32.TabStop = True Then
                strOnExit = Text32.Name
            Else
                strOnExit = Text1.Name
            End If


            MultiUnit_Uc.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), TextPrd.AccessibleDescription, Text13.Text, dtMUnitTout, False, Text51.Text, strOnExit, Text8.Name, Text23.Name, "Q", txtMUnitShow)

            Text23.BackColor = Color.White
        End If

        ' Resetting these locals changes no form state. The Exit Sub paths above never reach this
        ' block.
        c = Nothing
        mq = Nothing
        Dlpchk = Nothing
        mmrp = Nothing
        m_lngPno = Nothing
        lb2 = Nothing
        lb = Nothing
        lb1 = Nothing
        OMAX = Nothing
        p = Nothing
        PrdCode = Nothing
        DETAILS1 = Nothing
        mh = Nothing
        TRUESCH = Nothing
        tDate = Nothing
        RsTDate = Nothing
        rst = Nothing
        ValidTransferIn = Nothing
        pDate = Nothing
        RsPurDate = Nothing
        SSno = Nothing
        ValidPurchase = Nothing
        strSQL1 = Nothing
        sSQL_S0_Pno = Nothing
        sSQL_P = Nothing
        sSQL_T = Nothing
        RsTOUT = Nothing
        CPno = Nothing
        PurDate = Nothing
        TOUTDate = Nothing
        intPos = Nothing
        pcode = Nothing
        strPartyCode = Nothing
        intLen = Nothing
        dpno = Nothing
        M_C_PACK = Nothing
        ig = Nothing
        RsTOUT = Nothing
        ssdate1 = Nothing
        SCHM = Nothing
        CHK2 = Nothing
        SCH = Nothing
        SCH1 = Nothing
        ch1 = Nothing
        ch2 = Nothing
        ssr1 = Nothing
        SSR21 = Nothing
        SSR22 = Nothing

    End Sub


End Class
