' Clears all stock-transfer records and validates or collects date ranges typed into masked text
' boxes. The bulk routine swaps the shared connections for a private ADODB connection and runs a
' fixed sequence of Access-style action queries. A stored parameter decides whether it first
' reverses the stock effect of every transfer in and out and removes the linked vouchers and money
' entries, or only deletes the rows. The shared connections are reopened at the end. The date
' dialog helper fills the module-level range cdt1/cdt2 from the dialog or the company year, and
' the validator normalises typed MM/YY or DD/MM/YY text in place.
Imports ADODB
Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.SqlClient

Partial Module PmsUtl
    ''' <summary>
    ''' Removes every transferin and transferout record with their details, returns and adjustvalue
    ''' links, and resets the TOUT invoice counter row; takes no arguments and works on whole
    ''' tables, not a date range.
    ''' </summary>
    Public Sub Sk_DelAllTinTout()
        ' A failing statement does not stop the later ones, so each query still runs even if an
        ' earlier one in the sequence did not complete.
        On Error Resume Next
        Dim StrSql As String = String.Empty
        Dim Strsql1 As String = String.Empty
        Dim Strsql2 As String = String.Empty
        Dim Strsql3 As String = String.Empty
        Dim Strsql4 As String = String.Empty
        Dim Fdate As Date, Tdate As Date

        Dim StMop As String = String.Empty
        Dim StType As String = String.Empty
        Dim StVType As String = String.Empty

        Dim SourceVType As String = String.Empty
        Dim DestVType As String = String.Empty

        Dim TempSources As String = String.Empty

        Dim TempSources1 As String = String.Empty
        Dim Tempdestns1 As String = String.Empty

        Dim StrSql6 As String = String.Empty
        Dim StrSql7 As String = String.Empty
        Dim StrSql8 As String = String.Empty
        Dim StrSql9 As String = String.Empty
        Dim StrSql10 As String = String.Empty

        Dim StrSql13 As String = String.Empty
        Dim StrSql14 As String = String.Empty
        Dim StrSql15 As String = String.Empty
        Dim StrSql16 As String = String.Empty
        Dim StrSql18 As String = String.Empty

        Dim StrSql20 As String = String.Empty
        Dim StrSql21 As String = String.Empty
        Dim StrSql22 As String = String.Empty
        Dim StrSql23 As String = String.Empty
        Dim StrSql24 As String = String.Empty

        Dim StrSql27 As String = String.Empty
        Dim StrSql28 As String = String.Empty
        Dim StrSql29 As String = String.Empty
        Dim StrSql30 As String = String.Empty
        Dim StrSql31 As String = String.Empty
        Dim StrSql32 As String = String.Empty
        Dim StrSql33 As String = String.Empty
        Dim StrSql34 As String = String.Empty
        Dim StrSql35 As String = String.Empty
        Dim StrSql36 As String = String.Empty

        ' The shared connections stay closed while the deletions run on TmpConS; Dbopen at the end
        ' reopens them, so nothing on G_Con or Db is usable during this call.
        G_Con.Close()
        Db.Close()

        Dim TmpConS As ADODB.Connection
        TmpConS = New ADODB.Connection
        Dim TmpRs1 As ADODB.Recordset
        Dim TmpRs2 As ADODB.Recordset
        TmpRs1 = New ADODB.Recordset
        TmpRs2 = New ADODB.Recordset
        ' Every query below is an action query sent through TmpRs1.Open on this connection; none
        ' of them returns rows to read.
        TmpConS.Open(ADOStrcnn)

        ' Adjustvalue rows with Type 4 and ToType TransferIn link vouchers to transfers in; Type
        ' 15 with ToType TransferOut links money entries to transfers out.
        DestVType = "4"
        Tempdestns1 = "TransferIn"
        SourceVType = "15" 'Transferout
        TempSources1 = "TransferOut"

        StrSql = "Select Invno From Transferout Where Invdate Between #" & Tdate & "# And #" & Fdate & "#"

        TempSources = "Select Distinct Ltrim(Rtrim(adjustvalue.Fromno)) As Fromno From adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno Where Val(adjustvalue.Type) = '" & SourceVType & "' And Ltrim(Rtrim(adjustvalue.ToType)) = '" & LTrim(RTrim(TempSources1)) & "' And Transferout.Invdate Between #" & Tdate & "# And #" & Fdate & "#"

        ' This mop/type/vouchertype triple tags the Voucher and money headers to be removed, so
        ' the later deletes can find them after the adjustvalue links are gone.
        StMop = "Z"
        StType = "DELFORTOUT"
        StVType = "X"

        Dim TinValue As Short = 0
        ' If no FINALSTOCKDELETE row exists, TinValue stays 0 and the stock-reversing branch runs.
        Dim dR7 As DataRow() = GetParameter2DataTable("FIELDNAME1='FINALSTOCKDELETE'", False, 0, False)
        If dR7.Length > 0 Then
            If IsDBNull(dR7(0).Item("fieldvalue1").ToString) = False Then
                TinValue = dR7(0).Item("fieldvalue1").ToString
            End If
        End If

        ' Branch 0 undoes each transfer's stock effect before deleting it; the order matters
        ' because each stock update joins through detail rows that are deleted further down.
        If TinValue = 0 Then
            ' Takes back what a transfer in added, e.g. stock 100 with qtybilled 10, qtyfree 2 and
            ' qtyrepl 1 becomes 87.
            StrSql1 = "UPDATE (transferin INNER JOIN transferindetail ON transferin.Sno = transferindetail.Sno) INNER JOIN stock ON (transferindetail.batchno = stock.batchno) AND (transferindetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - transferindetail.qtybilled - transferindetail.qtyfree - transferindetail.qtyrepl)" 'Case1
            TmpRs1.Open(StrSql1, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            'Case2
            StrSql2 = "UPDATE (transferin INNER JOIN TinReturnDetail ON transferin.Sno = TinReturnDetail.creditno) INNER JOIN stock ON (TinReturnDetail.batchno = stock.batchno) AND (TinReturnDetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + TinReturnDetail.quantity + TinReturnDetail.quantityfree)"
            ' Returns against a transfer in had reduced stock, so quantity plus quantityfree is
            ' added back.
            TmpRs1.Open(StrSql2, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Tags vouchers reached through the Type 4 adjustvalue links; this must run before
            ' those links are deleted, because afterwards the join finds nothing.
            Strsql3 = "UPDATE ([Voucher] INNER JOIN adjustvalue ON [Voucher].mno = adjustvalue.[fromno]) INNER JOIN transferin ON adjustvalue.[tono] = transferin.Sno SET [Voucher].[mop] = '" & StMop & "', [Voucher].[type] = '" & StType & "', [Voucher].[vouchertype] = '" & StVType & "' Where Val(adjustvalue.Type) = '" & DestVType & "' And adjustvalue.ToType = '" & Tempdestns1 & "'" 'Case Transferin
            TmpRs1.Open(Strsql3, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' Voucher details are removed before their headers, since this delete finds them
            ' through the tagged header rows.
            Strsql4 = "DELETE Voucherdetail.* FROM [Voucher] INNER JOIN Voucherdetail ON [Voucher].mno = Voucherdetail.mno WHERE [Voucher].[mop] = '" & StMop & "' AND [Voucher].[type] = '" & StType & "' AND [Voucher].[vouchertype] = '" & StVType & "'" 'Case Transferin
            TmpRs1.Open(Strsql4, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql6 = "DELETE * FROM [Voucher] WHERE [Voucher].mop = '" & StMop & "' AND [Voucher].type = '" & StType & "' AND [Voucher].vouchertype = '" & StVType & "'" 'Case Transferin
            TmpRs1.Open(StrSql6, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' The adjustvalue links are dropped only after the vouchers they point to are tagged
            ' and deleted.
            StrSql7 = "Delete adjustvalue.* From adjustvalue INNER JOIN transferin ON adjustvalue.tono = transferin.Sno Where Val(adjustvalue.Type) = '" & DestVType & "' And adjustvalue.ToType = '" & Tempdestns1 & "'" 'Case
            TmpRs1.Open(StrSql7, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' Detail and return rows go before the transferin headers, because both deletes join
            ' on the header to find their rows.
            StrSql8 = "Delete transferindetail.* FROM transferindetail INNER JOIN transferin ON transferindetail.Sno = transferin.Sno" 'Case5
            TmpRs1.Open(StrSql8, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql9 = "Delete TinReturnDetail.* FROM TinReturnDetail INNER JOIN transferin ON TinReturnDetail.creditno = transferin.Sno" 'Case5
            TmpRs1.Open(StrSql9, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' Deletes every transferin row, with no filter.
            StrSql10 = "Delete * From transferin" 'Case6
            TmpRs1.Open(StrSql10, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            'Case Transferout
            StrSql13 = "UPDATE (transferout INNER JOIN transferoutdetail ON transferout.invno = transferoutdetail.invno) INNER JOIN stock ON (transferoutdetail.batchno = stock.batchno) AND (transferoutdetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + Transferoutdetail.Quantity + transferoutdetail.freequantity + transferoutdetail.repqty)" 'Case8
            ' Gives back what a transfer out took, e.g. stock 50 with quantity 8, freequantity 1
            ' and repqty 1 becomes 60.
            TmpRs1.Open(StrSql13, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            'Case9
            StrSql14 = "UPDATE (transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.creditno) INNER JOIN stock ON (toutreturndetail.batchno = stock.batchno) AND (toutreturndetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - toutreturndetail.Quantity - toutreturndetail.quantityfree)"
            ' Returns on a transfer out had added stock, so they are subtracted again.
            TmpRs1.Open(StrSql14, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Money entries linked through Type 15 adjustvalue rows get the same tag triple and
            ' are removed the same way as the vouchers, detail first and then header.
            Strsql15 = "UPDATE ([money] INNER JOIN adjustvalue ON [money].mno = adjustvalue.[fromno]) INNER JOIN transferout ON adjustvalue.[tono] = transferout.invno SET [money].[mop] = '" & StMop & "', [money].[type] = '" & StType & "', [money].[vouchertype] = '" & StVType & "' Where Val(adjustvalue.Type) = '" & SourceVType & "' And adjustvalue.ToType = '" & TempSources1 & "'"
            TmpRs1.Open(Strsql15, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            Strsql16 = "DELETE moneydetail.* FROM [money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno WHERE [money].[mop] = '" & StMop & "' AND [money].[type] = '" & StType & "' AND [money].[vouchertype] = '" & StVType & "'"
            TmpRs1.Open(Strsql16, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql18 = "DELETE * FROM [money] WHERE [money].mop = '" & StMop & "' AND [money].type = '" & StType & "' AND [money].vouchertype = '" & StVType & "'"
            TmpRs1.Open(StrSql18, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql20 = "Delete adjustvalue.* From adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno Where Val(adjustvalue.Type) = '" & SourceVType & "' And adjustvalue.ToType = '" & TempSources1 & "'" 'Case 3
            TmpRs1.Open(StrSql20, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql21 = "Delete transferoutdetail.* FROM transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno" 'Case5
            TmpRs1.Open(StrSql21, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql22 = "Delete toutreturndetail.* FROM toutreturndetail INNER JOIN transferout ON toutreturndetail.creditno = transferout.invno" 'Case9
            TmpRs1.Open(StrSql22, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql23 = "Delete * From Transferout" 'Case6
            TmpRs1.Open(StrSql23, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' Removing the TOUT counter row resets transfer-out numbering.
            StrSql24 = "DELETE * FROM INVMAXNO WHERE ITYPE='TOUT'" 'Case7
            TmpRs1.Open(StrSql24, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

        Else

            ' With FINALSTOCKDELETE set to a non-zero value, stock quantities, vouchers and money
            ' entries are left unchanged; only links, details, returns and headers are deleted.
            StrSql27 = "Delete adjustvalue.* From adjustvalue INNER JOIN transferin ON adjustvalue.tono = transferin.Sno Where Val(adjustvalue.Type) = '" & DestVType & "' And adjustvalue.ToType = '" & Tempdestns1 & "'" 'Case
            TmpRs1.Open(StrSql27, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql28 = "Delete transferindetail.* FROM transferindetail INNER JOIN transferin ON transferindetail.Sno = transferin.Sno" 'Case5
            TmpRs1.Open(StrSql28, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql29 = "Delete TinReturnDetail.* FROM TinReturnDetail INNER JOIN transferin ON TinReturnDetail.creditno = transferin.Sno" 'Case5
            TmpRs1.Open(StrSql29, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql30 = "Delete * From transferin" 'Case6
            TmpRs1.Open(StrSql30, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            'Case Transferout
            StrSql31 = "Delete adjustvalue.* From adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno Where Val(adjustvalue.Type) = '" & SourceVType & "' And adjustvalue.ToType = '" & TempSources1 & "'" 'Case 3
            TmpRs1.Open(StrSql31, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql32 = "Delete transferoutdetail.* FROM transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno" 'Case5
            TmpRs1.Open(StrSql32, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql33 = "Delete toutreturndetail.* FROM toutreturndetail INNER JOIN transferout ON toutreturndetail.creditno = transferout.invno" 'Case9
            TmpRs1.Open(StrSql33, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql34 = "Delete * From Transferout" 'Case6
            TmpRs1.Open(StrSql34, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            ' Only this branch also empties tempinvoicetout.
            StrSql35 = "DELETE * FROM tempinvoicetout" 'Case7
            TmpRs1.Open(StrSql35, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

            StrSql36 = "DELETE * FROM INVMAXNO WHERE ITYPE='TOUT'" 'Case7
            TmpRs1.Open(StrSql36, TmpConS, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        End If
        TmpConS.Close()
        TmpConS = Nothing
        ' Restores the shared connections closed at the start.
        Dbopen()
    End Sub

    ''' <summary>
    ''' Shows Sk_DateDialog and leaves the chosen range in cdt1/cdt2, returning Val of the dialog's
    ''' Text1 so the caller can tell how it was closed.
    ''' </summary>
    Public Function SK_AskDateDialog(Optional ByRef P_Days As Integer = 0, Optional ByRef P_Fdate As Object = Nothing, Optional ByRef P_Tdate As Object = Nothing, Optional ByRef P_Tbl As String = "") As Object
        On Error Resume Next
        Dim DocString As String = String.Empty
        Dim TmpValue As Date

        ' P_Tbl is ByRef, so a caller's blank variable comes back set to "Company".
        If LTrim(RTrim(P_Tbl)) = "" Then
            P_Tbl = "Company"
        End If

        Sk_DateDialog.MaskEdBox1.Text = Format(Date.Now, "dd/MM/yyyy")
        ' The default range runs from today to today plus P_Days, e.g. P_Days = 30 gives an end
        ' date 30 days ahead; a negative value puts it before today.
        TmpValue = DateAdd(DateInterval.Day, P_Days, Date.Now)
        Sk_DateDialog.MaskEdBox2.Text = Format(TmpValue, "dd/MM/yyyy")
        Sk_DateDialog.DTPicker1.Value = Date.Now
        Sk_DateDialog.DTPicker2.Value = DateAdd(DateInterval.Day, P_Days, Date.Now)
        ' The default Nothing compares equal to an empty string, so the masks keep the defaults
        ' unless a date is passed.
        If P_Fdate <> "" Then
            Sk_DateDialog.MaskEdBox1.Text = Format(CDate(P_Fdate), "dd/MM/yyyy")
        End If
        If P_Tdate <> "" Then
            Sk_DateDialog.MaskEdBox2.Text = Format(CDate(P_Tdate), "dd/MM/yyyy")
        End If

        ' Runs modally, and the mask boxes are read after it closes; DTPicker values are set above
        ' but never read back.
        Sk_DateDialog.ShowDialog()

        ' cdt1/cdt2 are only changed when Text1 reads as 0.
        If Val(Sk_DateDialog.Text1.Text) = 0 Then
            ' A mask with no digits reduces to "//" once spaces are removed; if either end is
            ' blank, both ends are first loaded from the year columns.
            If Replace(Sk_DateDialog.MaskEdBox1.Text, Space(1), "") = "//" Or Replace(Sk_DateDialog.MaskEdBox2.Text, Space(1), "") = "//" Then
                Dim TempCon As ADODB.Connection
                TempCon = New ADODB.Connection
                Dim Rs1 As ADODB.Recordset
                Rs1 = New Recordset

                TempCon.Open(ADOStrcnn)

                ' Reads the first row of the table; on a blank YearFrom or YearTo the value from
                ' Mytable1000 is used instead.
                DocString = "Select * From " & P_Tbl & ""
                Rs1.Open(DocString, TempCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Rs1.Fields("YearFrom").Value <> "" Then cdt1 = Rs1.Fields("YearFrom").Value Else cdt1 = Mytable1000.Fields("yearfrom").Value
                If Rs1.Fields("YearTo").Value <> "" Then cdt2 = Rs1.Fields("YearTo").Value Else cdt2 = Mytable1000.Fields("yearto").Value
                Rs1.Close()
                TempCon.Close()
            End If

            ' Any end the user filled with a valid date replaces the year value, so one blank end
            ' keeps the year boundary while the other uses the typed date.
            If Replace(Sk_DateDialog.MaskEdBox1.Text, Space(1), "") <> "//" Then
                If IsDate(Sk_DateDialog.MaskEdBox1.Text) = True Then cdt1 = CDate(Sk_DateDialog.MaskEdBox1.Text)
            End If
            If Replace(Sk_DateDialog.MaskEdBox2.Text, Space(1), "") <> "//" Then
                If IsDate(Sk_DateDialog.MaskEdBox2.Text) = True Then cdt2 = CDate(Sk_DateDialog.MaskEdBox2.Text)
            End If
        End If

        ' Read before Close, while the form's controls still hold their values.
        SK_AskDateDialog = Val(Sk_DateDialog.Text1.Text)
        Sk_DateDialog.Close()
    End Function
    ''' <summary>
    ''' Checks and rewrites a masked date in place: MM/YY or MM/YYYY becomes MM/yyyy, DD/MM/YY or
    ''' DD/MM/YYYY becomes dd/MM/yyyy; on False the trimmed original text is put back.
    ''' </summary>
    Public Function Sk_ValidMSKDateMMYY(ByRef P_Nbox As System.Windows.Forms.MaskedTextBox) As Boolean

        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim AMODE As Integer
        Dim DDATE As String = String.Empty
        Dim ODATE As String = String.Empty

        ' An empty mask ("/" or "//" after removing spaces) counts as valid and is left untouched.
        If Replace(P_Nbox.Text.Trim, Space(1), "") <> "/" And Replace(P_Nbox.Text.Trim, Space(1), "") <> "//" Then
            ODATE = (P_Nbox.Text.Trim)
            DDATE = ODATE.Trim
            AMODE = Len(DDATE.Trim)
            ' Length after trimming picks the layout: 5 or 7 characters for month and year, 8 or
            ' 10 for day, month and year.
            If Val(AMODE) = 5 Or Val(AMODE) = 7 Then
                ' MMYY
                Sk_ValidMSKDateMMYY = True
                ' There is no error handler here, so non-digit characters in these positions make
                ' CInt throw to the caller.
                i2 = CInt(Microsoft.VisualBasic.Left(DDATE, 2))
                If AMODE = 5 Then
                    i3 = CInt(Microsoft.VisualBasic.Right(DDATE, 2))
                Else
                    i3 = CInt(Microsoft.VisualBasic.Right(DDATE, 4))
                End If
                ' validations
                If (i2 <= 0 Or i2 > 12) Then
                    Sk_ValidMSKDateMMYY = False
                    P_Nbox.Text = ODATE
                Else
                    If Val(i3) < 0 Then
                        Sk_ValidMSKDateMMYY = False
                        P_Nbox.Text = ODATE
                    Else
                        ' Month-only input takes day 1, e.g. "03/2025" gives DateSerial(2025, 3,
                        ' 1) and the box shows "03/2025".
                        DDATE = DateSerial(i3, i2, 1)
                        P_Nbox.Text = Format(CDate(DDATE), "MM/yyyy")
                    End If
                End If
                Exit Function
            ElseIf Val(AMODE) = 8 Or Val(AMODE) = 10 Then
                ' DDMMYY
                Sk_ValidMSKDateMMYY = True
                ' Day comes from characters 1–2, month from 4–5 and year from the last 2 or 4
                ' characters.
                i1 = CInt(Microsoft.VisualBasic.Left(DDATE, 2))
                i2 = CInt(Microsoft.VisualBasic.Mid(DDATE, 4, 2))
                If AMODE = 8 Then
                    i3 = CInt(Microsoft.VisualBasic.Right(DDATE, 2))
                Else
                    i3 = CInt(Microsoft.VisualBasic.Right(DDATE, 4))
                End If
                ' validations
                If (i1 <= 0 Or i1 > 31) Then
                    Sk_ValidMSKDateMMYY = False
                    P_Nbox.Text = ODATE
                Else
                    If (i2 <= 0 Or i2 > 12) Then
                        Sk_ValidMSKDateMMYY = False
                        P_Nbox.Text = ODATE
                    Else
                        If Val(i3) < 0 Then
                            Sk_ValidMSKDateMMYY = False
                            P_Nbox.Text = ODATE
                        Else
                            DDATE = DateSerial(i3, i2, i1)
                            P_Nbox.Text = Format(CDate(DDATE), "dd/MM/yyyy")
                        End If
                    End If
                End If
                Exit Function
            Else
                ' Any other length, including a partly filled mask, is rejected.
                Sk_ValidMSKDateMMYY = False
                P_Nbox.Text = ODATE
            End If
        Else
            Sk_ValidMSKDateMMYY = True
        End If
    End Function

End Module
