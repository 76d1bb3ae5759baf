' Validates a transfer-out invoice form before it is saved, and fills an information panel about
' the product batch selected on that form. TransferOutCheck runs a fixed sequence of checks
' against the form's controls, the shared connection G_Con and the DAO database Db. At the first
' failed check it returns 2, after showing a message and usually focusing the offending control.
' TransferOutHotInformation reads the same Db for the typed product and batch and writes scheme,
' rate, discount and margin text into labels shown according to parameter flags. Both routines use
' On Error with Resume Next, so a failing statement is skipped and execution carries on with the
' next one.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports pmsCommonNet4v2.KbModCommonForAll
Imports Microsoft.Office.Interop
Partial Module Module1101

    ''' <summary>
    ''' Returns 2 when the invoice must not be saved. Otherwise it returns the value DateCheck gave
    ''' at the locking-date step, which is not above 0. The early exits in the per-day limit block
    ''' leave that value unchanged, so they count as a pass.
    ''' </summary>
    Public Function TransferOutCheck(ByRef asFrm As ELDETRO.Form1101) As Object
        On Error GoTo errhand

        Dim cnt As Integer
        Dim lngTempInputCnt As Integer
        Dim strTempInputCh As String
        Dim lngRecords As Integer

        Dim strTempSelectString As String
        Dim lngSnoCnt As Integer
        Dim strSerchIno As String
        Dim mystring As String
        Dim strval As String
        Dim strTempSeries As String
        Dim rsCheckBackDate As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim arrString() As String
        Dim lngTempCounter As Integer

        lngRecords = 0
        strTempInputCh = String.Empty
        strTempSelectString = String.Empty
        strTempSeries = String.Empty
        ' ADO recordset on G_Con, used only in Modify mode to read the AdjustLock flag from the
        ' parameter table.
        Dim rsCheckForUpdate As New ADODB.Recordset

        '-----------------------------Check To Used By Another User
        If (asCheckUsedInvoice("transferout" & asFrm.Text5.Text, asFrm.Handle.ToInt32)) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            TransferOutCheck = 2
            Exit Function
        End If
        '-----------------------Check Locking Date--------------------
        TransferOutCheck = DateCheck(asFrm.Text6)
        If TransferOutCheck > 0 Then
            TransferOutCheck = 2
            Exit Function
        End If
        ' The caption of Command2 tells the mode. "&Accept" means a new invoice, which needs a
        ' typed number. "&Modify" means an existing invoice, which must have been selected.
        If asFrm.Command2.Text = "&Accept" Then
            If asFrm.Text5.Text.Trim.Length = 0 Then
                MsgBox("Please Enter The Invoice No.")
                asFrm.Text5.Focus()
                TransferOutCheck = 2
                Exit Function
            End If
        Else
            If asFrm.Command2.Text = "&Modify" Then
                If asFrm.Text5.Text = "" Then
                    MsgBox("Please Select The Invoice")
                    asFrm.Text5.Focus()
                    TransferOutCheck = 2
                    Exit Function
                End If
            End If
        End If

        ' When AdjustLock is 1, an invoice that BillAdjDetailCheck reports as having adjustments
        ' cannot be modified. The non-empty text it returns is shown ahead of the refusal.
        If asFrm.Command2.Text = "&Modify" Then
            strSerchIno = "select AdjustLock from parameter"
            rsCheckForUpdate.Open(strSerchIno, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If rsCheckForUpdate.Fields("AdjustLock").Value = 1 Then
                mystring = BillAdjDetailCheck(asFrm.Text5.Text, 2, G_Con)
                If mystring <> "" Then
                    strval = MsgBox(mystring & vbCr & "Adjustment exists and it can not be modified!", MsgBoxStyle.Information)
                    TransferOutCheck = 2
                    Exit Function
                End If
            End If
        End If

        If asFrm.Command2.Text = "&Accept" Then
            ' Back-dating is checked for new invoices only, and only when the AllowBkDateInvoice
            ' parameter is not 4.
            If Not Val(GetParameterDataTable("AllowBkDateInvoice", False, 0)) = 4 Then
                '-----------------check back date invoice
                If asFrm.Combo17.Visible = True Then
                    strTempSeries = ""
                    strTempSeries = Trim(asFrm.cmbSeriesName.Text)
                    strTempSelectString = "select invno from transferout where invdate>#" & Format(CDate(asFrm.Text6.Text), "MM/dd/yyyy") & "# and  seriesname='" & Replace(strTempSeries, "'", "''") & "'"
                Else
                    strTempSelectString = "select invno from transferout where invdate>#" & Format(CDate(asFrm.Text6.Text), "MM/dd/yyyy") & "#"
                End If
                ' Any existing invoice dated after the entered date blocks a new one. For example,
                ' if an invoice exists on the 12th, a new one dated the 10th is refused. The date
                ' is written in MM/dd/yyyy between # marks, as the Access SQL date literal
                ' requires.
                rsCheckBackDate = Db.OpenRecordset(strTempSelectString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                With rsCheckBackDate
                    lngRecords = .RecordCount
                    If lngRecords > 0 Then
                        If Not (IsDBNull(.Fields("invno").Value)) Then
                            If .Fields("invno").Value.ToString.Length > 0 Then
                                MsgBox("Sorry! Invoice can not be created on this date!")
                                asFrm.Text6.Focus()
                                TransferOutCheck = 2
                                Exit Function
                            End If
                        End If
                    End If
                End With
                If rsCheckBackDate IsNot Nothing Then
                    rsCheckBackDate.Close()
                End If
            End If
            '----------------------------------
        End If
        ' If the Frame11 panel is still open, it is closed and Text31 takes the negated Text64
        ' value with two decimals. For example, 150 becomes -150.00.
        If asFrm.Frame11.Visible = True Then
            asFrm.Frame11.Visible = False
            asFrm.Text31.Text = Format(Val(asFrm.Text64.Text * (-1)), "########0.00")
        End If
        ' Val returns 0 for empty or non-numeric text, so only a value that parses as negative is
        ' refused here.
        If Val(asFrm.Text14.Text) < 0 Then
            MsgBox("Bill Amount Can Not Be Negative")
            asFrm.Text14.Focus()
            TransferOutCheck = 2
            Exit Function
        End If

        '---------------------line added to check party exists in party data table.

        If asFrm.TextParty.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Party")
            asFrm.TextParty.Focus()
            TransferOutCheck = 2
            Exit Function
        End If

        ' The party text is expected to end with a space and a numeric code. For "ACME TRADERS
        ' 125", LastIndexOf gives 12, so the substring from index 13 is "125". With no space, the
        ' index becomes 0 and the whole text is used.
        strTempInputCh = asFrm.TextParty.Text.Trim
        lngTempInputCnt = strTempInputCh.LastIndexOf(" ") + 1
        ' If the trailing text is not numeric, the conversion raises an error and Resume Next
        ' skips the assignment. lngSnoCnt then stays 0 and the party is rejected below.
        lngSnoCnt = strTempInputCh.Substring(lngTempInputCnt)
        If Val(lngSnoCnt) = 0 Then
            MsgBox("Invalid Party ! Please Select Party")
            asFrm.TextParty.Focus()
            TransferOutCheck = 2
            Exit Function
        End If

        '-------------------------end
        If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text6) = True Then
            MsgBox("Please Enter The Invoice Date")
            asFrm.Text6.Focus()
            TransferOutCheck = 2
            Exit Function
        End If
        If IsDate(asFrm.Text6.Text) = True Then
            ' The date is checked again here, but only when the text parses as a date. A result of
            ' exactly 1 blocks the save.
            cnt = DateCheck(asFrm.Text6)
            If cnt = 1 Then
                Call asFrm.Text6.Focus()
                TransferOutCheck = 2
                Exit Function
            End If
        End If
        ' Text20 holds a count or total of the entered items. Zero means nothing has been added to
        ' the invoice yet.
        If Val(asFrm.Text20.Text) = 0 Then
            MsgBox("No Item Selected!" & vbCr & "Please Select The Product.")
            asFrm.TextPrd.Focus()
            TransferOutCheck = 2
            Exit Function
        End If

        ' A blank payment type is filled with "Credit", but the check still returns 2, so the user
        ' must confirm the form again.
        If asFrm.Combo9.Text.Trim.Length = 0 Then
            asFrm.Combo9.Text = "Credit"
            asFrm.Combo9.Focus()
            TransferOutCheck = 2
            Exit Function
        End If
        If asFrm.Combo17.Visible = True Then
            ' When the salespersonshow parameter is -1 (True), leaving the sales person empty asks
            ' for confirmation. The No button is the default.
            If GetParameterDataTable("salespersonshow", False, 0) = -1 Then
                If asFrm.Combo17.Text.Trim.Length = 0 Then
                    lngSnoCnt = MsgBox("No Sales Person Selected ?" & vbCr & "Continue", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If lngSnoCnt = MsgBoxResult.No Then
                        asFrm.Combo17.Focus()
                        TransferOutCheck = 2
                        Exit Function
                    End If
                End If
            End If
        End If
        strval = String.Empty
        mystring = String.Empty
        If asFrm.Command2.Text = "&Accept" Then
            strval = ""
            strTempInputCh = asFrm.TextParty.Text.Trim
            lngTempInputCnt = strTempInputCh.LastIndexOf(" ") + 1
            lngSnoCnt = strTempInputCh.Substring(lngTempInputCnt)
            ' The party code is extracted again as above. The function returns "mode:limit:count".
            ' A mode of 1 warns and asks, a mode of 2 blocks, the limit is the maximum invoices
            ' per day, and the count is the invoices already made. "0:0:0" means no limit applies.
            strTempSelectString = asCheckMaximumInvoiceForParty("transferout", asFrm.Text6.Text, Val(lngSnoCnt))
            If strTempSelectString <> "0:0:0" Then
                arrString = Split(strTempSelectString, ":")
                ' With no invoices yet for that party and date, the limit cannot be exceeded, so
                ' the function ends and returns the earlier DateCheck value.
                If Val(arrString(2)) = 0 Then Exit Function
                If Val(arrString(0)) > 0 Then
                    If Val(arrString(1)) > 0 Then
                        ' The new invoice would be number count+1. For "1:3:3" the counter is 4,
                        ' which is above 3, so the user is asked. For "2:3:3" the save is refused
                        ' outright.
                        lngTempCounter = Val(arrString(2)) + 1
                        If lngTempCounter > Val(arrString(1)) Then
                            If Val(arrString(0)) = 1 Then
                                strval = "Maximum limit of Invoice for a party in a day (Maximum Invoice/Day for a Party: " & arrString(1) & ") has been exceeded." & vbCr & "Do you want to proceed for new one Inovice?"
                                If MsgBox(strval, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Invoice Exceeded") = MsgBoxResult.No Then
                                    TransferOutCheck = 2
                                    Exit Function
                                Else
                                    ' Answering Yes ends the function without assigning 2, which
                                    ' lets the save go ahead.
                                    Exit Function
                                End If
                            ElseIf Val(arrString(0)) = 2 Then
                                strval = "Maximum limit of Invoice for a party in a day (Maximum Invoice/Day for a Party: " & arrString(1) & ") has been exceeded." & vbCr & "You can not make more invoice for current day for selected party."
                                MsgBox(strval, MsgBoxStyle.Exclamation, "Invoice Exceeded")
                                TransferOutCheck = 2
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Clears the locals before the normal exit. Errors anywhere above jump to errhand and
        ' resume at the following statement.
        strTempSelectString = vbNullString
        arrString = Nothing
        lngTempCounter = 0
        strval = vbNullString
        strTempInputCh = vbNullString
        strSerchIno = vbNullString
        strTempSeries = vbNullString
        lngSnoCnt = 0
        cnt = 0
        mystring = vbNullString
        lngTempInputCnt = 0
        lngRecords = 0
        rsCheckBackDate = Nothing
        rsCheckForUpdate = Nothing
        Exit Function
errhand:
        Resume Next
    End Function

    ''' <summary>
    ''' Hides Frame10 unless a product, a nonzero Text70 value and a batch in Text13 are all
    ''' present. It then chooses the most relevant source row for the batch and shows scheme and
    ''' rate details in labels gated by the vvi* parameters.
    ''' </summary>
    Public Sub TransferOutHotInformation(ByRef asFrm As ELDETRO.Form1101)
        On Error GoTo errHandler

        ' Sets the index names on the shared table recordsets Mytable2 and Mytable3.
        Mytable2.Index = "stock1"
        Mytable3.Index = "party1"
        Dim strTempInputCh As String
        Dim strTempSelectString As String

        Dim a, b, ab, cd, ef, gh As Double
        Dim lngcnt As Integer
        Dim batchnoout As String
        Dim m_PurchaseRate As Double

        Dim mydate As Date
        Dim rs_temp As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sno As Integer
        Dim intcnt1 As Integer
        Dim strTempBatchtoprint, strTempBatchtoprint1, strTempBatchNo As String
        Dim strTempScheme As String
        Dim intcnt2 As Integer
        Dim transdateout As Date
        Dim strPartyInputCh As String
        Dim lngsnopartypos As Integer
        Dim lngPartyCodeNo As Integer
        Dim TempTextPrd As String
        Dim temppno1 As Integer


        lngcnt = 0
        strTempBatchtoprint = String.Empty
        strTempBatchtoprint1 = String.Empty
        strTempBatchNo = String.Empty
        strTempScheme = String.Empty
        strPartyInputCh = String.Empty
        lngsnopartypos = 0
        lngPartyCodeNo = 0

        strPartyInputCh = asFrm.TextParty.Text
        lngPartyCodeNo = 0
        If Not strPartyInputCh = "" Then
            lngsnopartypos = strPartyInputCh.LastIndexOf(" ") + 1
            lngPartyCodeNo = strPartyInputCh.Substring(lngsnopartypos)
        End If

        TempTextPrd = asFrm.TextPrd.Text
        If TempTextPrd = "" Or Val(asFrm.Text70.Text) = 0 Or asFrm.Text13.Text.Trim = "" Then
            asFrm.Frame10.Visible = False
            Exit Sub
        Else
            asFrm.Frame10.Visible = True
        End If
        ' The product's numeric key is kept in TextPrd.AccessibleDescription, not in its text. The
        ' batch number comes from Text13.
        temppno1 = Val(asFrm.TextPrd.AccessibleDescription)
        strTempInputCh = TempTextPrd.Trim
        strTempInputCh = asFrm.Text13.Text.Trim
        ' The opening-stock row for the product and batch is the fallback scheme source when no
        ' purchase or transfer-in line exists.
        strTempSelectString = "select prodstockopening.* from prodstockopening where (pno1=" & temppno1.ToString.Trim & " and batchno='" & Replace(strTempInputCh.Trim, "'", "''") & "')"

        Dim rs_tmp As Microsoft.Office.Interop.Access.Dao.Recordset
        rs_tmp = Db.OpenRecordset(strTempSelectString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


        Dim Str3Select As String
        Dim rs1_temp As Object

        ' Purchase lines and transfer-in lines for the same product and batch are both sorted by
        ' numeric sno. MoveLast then reaches the line with the highest voucher number.
        Str3Select = "select purchasedetail.* from purchasedetail where (pno1=" & temppno1.ToString.Trim & " and batchno='" & Replace(strTempInputCh.Trim, "'", "''") & "') order by val(sno)"
        Dim rs3_temp As Microsoft.Office.Interop.Access.Dao.Recordset
        rs3_temp = Db.OpenRecordset(Str3Select, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


        Dim Str1Select As String
        Str1Select = "select transferindetail.* from transferindetail where (pno1=" & temppno1.ToString.Trim & " and batchno='" & Replace(strTempInputCh.Trim, "'", "''") & "') order by val(sno)"

        Dim rs2_temp As Microsoft.Office.Interop.Access.Dao.Recordset
        rs2_temp = Db.OpenRecordset(Str1Select, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        intcnt2 = 0
        ' From the latest purchase line, the header's sdate is read through the late-bound Object
        ' rs1_temp, along with its batchtoprint text. intcnt2 = 1 records that there are no
        ' purchase lines.
        If rs3_temp.RecordCount > 0 Then
            rs3_temp.MoveLast(0)
            If Not IsDBNull(rs3_temp.Fields("sno").Value) Then
                strTempBatchtoprint = rs3_temp.Fields("sno").Value
            Else
                strTempBatchtoprint = ""
            End If
            strTempInputCh = "select purchase.sdate as pdate from purchase where sno ='" & Replace(strTempBatchtoprint.Trim, "'", "''") & "'"
            rs1_temp = Db.OpenRecordset(strTempInputCh, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rs1_temp.pdate) Then
                transdateout = rs1_temp.pdate
            End If
            If Not IsDBNull(rs3_temp.Fields("batchtoprint").Value) Then
                strTempBatchtoprint1 = rs3_temp.Fields("batchtoprint").Value
            Else
                strTempBatchtoprint1 = ""
            End If
        Else
            intcnt2 = 1
        End If

        intcnt1 = 0
        ' The latest transfer-in line gives the voucher date from transferin and its batchtoprint
        ' text. intcnt1 = 1 records that there are no transfer-in lines.
        If rs2_temp.RecordCount > 0 Then
            rs2_temp.MoveLast(0)
            If Not IsDBNull(rs2_temp.Fields("sno").Value) Then
                sno = rs2_temp.Fields("sno").Value
            Else
                sno = 0
            End If
            strTempInputCh = "Select transferin.sdate As tdate from transferin where sno ='" & sno.ToString.Trim & "'"
            rs_temp = Db.OpenRecordset(strTempInputCh, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If Not IsDBNull(rs_temp.Fields("tDate").Value) Then
                mydate = rs_temp.Fields("tDate").Value
            End If

            If Not IsDBNull(rs2_temp.Fields("batchtoprint").Value) Then
                strTempBatchNo = rs2_temp.Fields("batchtoprint").Value
            Else
                strTempBatchNo = ""
            End If
        Else
            intcnt1 = 1
        End If
        '---------------------------------------
        If transdateout >= mydate Then
            batchnoout = strTempBatchtoprint1
            If rs3_temp.RecordCount > 0 Then
                rs3_temp.MoveLast(0)
                ' A stored scheme text is used as it is. Otherwise, with free quantity above 0, a
                ' "billed+free" ratio is derived.
                If rs3_temp.Fields("scheme").Value.ToString.Trim.Length > 0 Then
                    If Not IsDBNull(rs3_temp.Fields("scheme").Value) Then
                        strTempScheme = rs3_temp.Fields("scheme").Value
                    Else
                        strTempScheme = ""
                    End If
                Else
                    If rs3_temp.Fields("qtyfree").Value > 0 Then
                        ab = Int(rs3_temp.Fields("qtybilled").Value)
                        cd = Int(rs3_temp.Fields("qtyfree").Value)
                        If ab < cd Then ef = ab Else ef = cd
                        ' If free divides billed exactly, the ratio collapses to n+1. For billed
                        ' 10 and free 2, the result is "5+1".
                        If (ab Mod cd = 0) Then ab = ab / cd : cd = 1
                        gh = ab : b = cd : a = 2
                        ' Each trial divisor from 2 up to the smaller original quantity is applied
                        ' at most once. For billed 12 and free 8, dividing by 2 gives 6 and 4, and
                        ' no later divisor fits both, so the scheme reads "6+4".
                        Do Until a > ef
                            If (gh Mod a = 0 And b Mod a = 0) Then gh = gh / a : b = b / a : a = a + 1 Else a = a + 1
                        Loop
                        If gh > 0 And b > 0 Then
                            strTempScheme = gh.ToString.Trim & "+" & b.ToString.Trim
                        End If
                    End If
                End If
            End If
        Else
            batchnoout = strTempBatchNo
            If rs2_temp.RecordCount > 0 Then
                rs2_temp.MoveLast(0)
                ' This is the same scheme rule as above, applied to the latest transfer-in line
                ' when that line is newer.
                If rs2_temp.Fields("scheme").Value.ToString.Length > 0 Then
                    If Not IsDBNull(rs2_temp.Fields("scheme").Value) Then
                        strTempScheme = rs2_temp.Fields("scheme").Value
                    Else
                        strTempScheme = ""
                    End If
                Else
                    If rs2_temp.Fields("qtyfree").Value > 0 Then
                        ab = Int(rs2_temp.Fields("qtybilled").Value)
                        cd = Int(rs2_temp.Fields("qtyfree").Value)
                        If ab < cd Then ef = ab Else ef = cd
                        If (ab Mod cd = 0) Then ab = ab / cd : cd = 1
                        gh = ab : b = cd : a = 2
                        Do Until a > ef
                            If (gh Mod a = 0 And b Mod a = 0) Then gh = gh / a : b = b / a : a = a + 1 Else a = a + 1
                        Loop
                        If gh > 0 And b > 0 Then
                            strTempScheme = gh.ToString.Trim & "+" & b.ToString.Trim
                        End If
                    End If
                End If
            End If
        End If
        ' Only when the batch has neither purchase nor transfer-in lines does the opening-stock
        ' scheme replace the derived one.
        If intcnt2 = 1 And intcnt1 = 1 Then
            If Not IsDBNull(rs_tmp.Fields("scheme").Value) Then
                strTempScheme = rs_tmp.Fields("scheme").Value
            Else
                strTempScheme = ""
            End If
        Else
        End If

        If GetParameterDataTable("vvischeme", False, 0) = True Then
            asFrm.Label89.Visible = True
            asFrm.Label88.Visible = True
            asFrm.Label88.Text = strTempScheme.Trim
        End If

        ' The current stock row for the product and batch supplies the net, purchase, actual, sale
        ' and discount rates shown below.
        strTempInputCh = "select netrate,purchaserate,discount,salerate,actualrate from stock where (pno1=" & temppno1.ToString.Trim & " and batchno='" & Replace(asFrm.Text13.Text.Trim, "'", "''") & "')"
        Dim rs4_temp As Microsoft.Office.Interop.Access.Dao.Recordset
        rs4_temp = Db.OpenRecordset(strTempInputCh, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If GetParameterDataTable("vvipurchasenet", False, 0) = True Then
            asFrm.Label93.Visible = True
            asFrm.Label92.Visible = True
            asFrm.Label92.Text = DecimalUpto24Num(Val(rs4_temp.Fields("netrate").Value.ToString))
        End If
        If GetParameterDataTable("vvipurchaserate", False, 0) = True Then
            asFrm.Label91.Visible = True
            asFrm.Label90.Visible = True
            ' Shows the purchase rate with the actual rate in parentheses, both formatted by
            ' DecimalUpto24Num.
            asFrm.Label90.Text = DecimalUpto24Num(Val(rs4_temp.Fields("purchaserate").Value.ToString)) & " (" & DecimalUpto24Num(Val(rs4_temp.Fields("actualrate").Value.ToString)) & ")"
        End If

        If GetParameterDataTable("vvipurchasediscount", False, 0) = True Then
            asFrm.Label86.Visible = True
            asFrm.Label87.Visible = True
            ' The discount label shows the chosen document's batchtoprint text when there is one,
            ' and the stock discount otherwise.
            If Not batchnoout = "" Then
                asFrm.Label87.Text = batchnoout
            Else
                asFrm.Label87.Text = DecimalUpto24Num(Val(rs4_temp.Fields("discount").Value).ToString)
            End If
        End If
        If GetParameterDataTable("vvidiffsaletopurchase", False, 0) = True Then
            asFrm.Label61.Visible = True
            asFrm.Label60.Visible = True
            m_PurchaseRate = 0
            ' Margin is expressed as a percentage of purchase rate. A sale rate of 120 on a
            ' purchase rate of 100 gives 20.00. Val yields Doubles, so a zero purchase rate does
            ' not raise an error.
            m_PurchaseRate = ((Val(rs4_temp.Fields("salerate").Value.ToString) - Val(rs4_temp.Fields("purchaserate").Value.ToString)) / Val(rs4_temp.Fields("purchaserate").Value.ToString)) * 100
            asFrm.Label60.Text = Format(m_PurchaseRate, "########0.00")
        End If
        ' Releases the recordset references and resets the locals before the normal exit. Errors
        ' above resume at the following statement via errHandler.
        m_PurchaseRate = 0
        rs4_temp = Nothing
        a = 0
        b = 0
        ab = 0
        cd = 0
        ef = 0
        gh = 0
        batchnoout = vbNullString
        strTempScheme = vbNullString
        mydate = Nothing
        rs_temp = Nothing
        strTempBatchtoprint = vbNullString
        strTempBatchNo = vbNullString
        strTempBatchtoprint1 = vbNullString
        rs3_temp = Nothing
        rs2_temp = Nothing
        rs_tmp = Nothing
        strTempInputCh = vbNullString
        strTempSelectString = vbNullString
        sno = 0
        Str1Select = vbNullString
        Str3Select = vbNullString
        rs1_temp = Nothing
        transdateout = Nothing
        strPartyInputCh = vbNullString
        lngsnopartypos = 0
        lngPartyCodeNo = 0
        intcnt1 = 0
        intcnt2 = 0
        lngcnt = 0
        TempTextPrd = vbNullString
        Exit Sub
errHandler:
        Resume Next
    End Sub

End Module
