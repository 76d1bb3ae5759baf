' Writes one or more payment vouchers as plain text to print.txt and then shows the print dialog.
' It picks a voucher number or a start-to-end range, seeks each voucher header in mytable11, and
' lists its detail lines from Mytable13 with party names from Mytable3. It then adds debit and
' credit totals, cheque and bank data, the narration and any adjusted bills found in adjustvalue.
' With On Error Resume Next, a failing statement is skipped and the rest of the voucher still
' prints.
Imports ELDETRO.P_ModVoucher
Partial Module P_ModVoucher


    Public Sub VoucherPrintDosGeneral(ByRef inv As Object, ByRef PrintDialog As PrintDialog)
        ' Errors never stop the routine: a bad field or failed seek leaves the old value in place
        ' and printing goes on.
        On Error Resume Next
        Dim vou As String, vous, voue, Vo, VoEnd, n, noofp, lno, z, vouch, inq, cl, j, slno, pt, staxap, sertaxap, [CType], TDSRate, [type] As Object
        Dim i As Integer
        Dim types, com, Orn, CName, LreportQ, Npara, CompStr, WSINO, SerString, SerString1, TopLine, SerString128, SerString33, infoline As String
        Dim noofitm, Rename, WSINONo, OrderNo As String
        Dim partyt, item As Object
        Dim partyit, lr As String
        Dim NewStr As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(7)
        Dim NewStr6 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(5)
        Dim NewStr7 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(13)
        Dim NewStr8 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(11)
        Dim rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim V_SNO As Object
        Dim WCOLDR As Object
        Dim WCOLCR As Object
        Dim Dotot As Object
        Dim LS As Integer
        Dim NewStr1 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(80)
        ' Seek works against the table's current index, so each index is set here before any Seek
        ' call below.
        pms.mytable11.Index = "voucher1"
        pms.Mytable13.Index = "voucherdetail1"
        pms.Mytable3.Index = "party1"
        pms.Mytable901.Index = "distributionpara1"
        SerString = ""
        SerString1 = ""

        If [CType] = 8011 Then
            vou = inv
            vous = vou
            voue = vou

        ElseIf [CType] = 8012 Then
            vou = inv
            vous = vou
            voue = vou

        ElseIf [CType] = 8014 Then
            ' Range mode: an empty start ends the routine, and an empty end means the start
            ' voucher alone.
            Vo = InputBox("Enter the START Voucher No.")
            If Vo = "" Then Exit Sub
            vous = Vo
            VoEnd = InputBox("Enter the END Voucher No.", , Vo)
            If VoEnd = "" Then
                VoEnd = Vo
            End If
            voue = VoEnd
            ' A start beyond the end is refused before the output file is opened.
            If vous > voue Then
                MsgBox("Wrong M.Receipt No.")
                Exit Sub
            End If
        Else
            vou = inv
            vous = vou
            voue = vou
        End If

        ' Output mode replaces any earlier print.txt, so it holds only the vouchers written in
        ' this call.
        FileOpen(1, WAreaAppPath & "\print.txt", OpenMode.Output)
        Dim nextbill As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(6)
        ' Each pass prints one voucher. For start 5 and end 7, vouchers 5, 6 and 7 are tried, and
        ' a number with no header is skipped through l1.
        While Val(vous) <= Val(voue)
            i = 0
            vou = vous
            TopLine = ""




            pms.mytable11.Seek("=", vou)

            If pms.mytable11.NoMatch Then
                GoTo l1
            End If

            ' Raw control characters are written straight into the file around the centred
            ' heading.
            Print(1, Chr(18))

            Print(1, Chr(15))
            Print(1, Chr(14))
            Dim MSno As Object = AlignCentre("PAYMENT VOUCHER", 78)
            Print(1, MSno)
            i = i + 1
            CompanyHeadDosGeneral()
            i = i + 3
            PrintLine(1, " ")
            Print(1, Chr(18))
            i = i + 1
            ' A positive numberd is shown as the voucher number, else mno. With numberd 0 and mno
            ' 125 the line reads "V. No.:125".
            If pms.mytable11.Fields("numberd").Value > 0 Then
                V_SNO = pms.mytable11.Fields("numberd").Value
            Else
                V_SNO = pms.mytable11.Fields("mno").Value
            End If

            Print(1, TAB(1), "V. No.:" & V_SNO)
            PrintLine(1, TAB(40), "Date:" & Format(CDate(pms.mytable11.Fields("mdate").Value), "dd/MM/yyyy"))
            Print(1, TAB(1), "S.No.", TAB(8), "Particulars")
            ' RSet right-justifies into the 13-character fixed string, so the column headings line
            ' up with the amounts printed at the same tabs.
            NewStr7.Value = RSet("Debit", Len(NewStr7.Value))
            Print(1, TAB(50), NewStr7.Value)
            NewStr7.Value = RSet("Credit", Len(NewStr7.Value))
            Print(1, TAB(65), NewStr7.Value)
            i = i + 1
            Print(1, Chr(18))
            PrintLine(1, TAB(1), New String("-", 80))
            i = i + 1
            ' The loop below reads detail rows while their mno matches the header, so rows of one
            ' voucher must sit together under the voucherdetail1 index.
            pms.Mytable13.Seek("=", pms.mytable11.Fields("mno").Value)
            Dotot = 0
            Dim DoRot As Object = 0
            WCOLDR = 0
            WCOLCR = 0
            Do While pms.Mytable13.Fields("mno").Value = pms.mytable11.Fields("mno").Value
                partyt = pms.Mytable13.Fields("pcode").Value
                pms.Mytable3.Index = "party1"
                pms.Mytable3.Seek("=", Val(partyt))
                If pms.Mytable3.NoMatch = False Then
                    item = Mid(LTrim(RTrim(pms.Mytable3.Fields("pname").Value)), 1, 30)
                Else
                    item = " "
                End If
                nextbill.Value = RSet(LTrim(Str(Dotot + 1)), Len(nextbill.Value))
                Print(1, TAB(1), Dotot + 1, TAB(5), item)

                ' DR rows print dramount under Debit and CR rows print cramount under Credit. Rows
                ' of any other type show only the name and add to neither total. DR 1000, CR 600
                ' and CR 400 give totals of 1000.00 each.
                If UCase(pms.Mytable13.Fields("acctype").Value) = "DR" Then
                    ' The format keeps at least one whole digit and two decimals, so 1500 prints
                    ' as "1500.00", right-aligned in 13 characters.
                    NewStr7.Value = RSet(Format(Val(pms.Mytable13.Fields("dramount").Value.ToString), "########0.00"), Len(NewStr7.Value))
                    Print(1, TAB(50), NewStr7.Value)
                    WCOLDR = WCOLDR + pms.Mytable13.Fields("dramount").Value
                    ' TDSRate keeps padjustment of the last DR row read; a positive value later
                    ' turns on the adjusted-bills list.
                    TDSRate = pms.Mytable13.Fields("padjustment").Value
                ElseIf UCase(pms.Mytable13.Fields("acctype").Value) = "CR" Then
                    NewStr7.Value = RSet(Format(Val(pms.Mytable13.Fields("cramount").Value.ToString), "########0.00"), Len(NewStr7.Value))
                    Print(1, TAB(65), NewStr7.Value)
                    WCOLCR = WCOLCR + pms.Mytable13.Fields("cramount").Value
                End If
                pms.Mytable13.MoveNext()
                Dotot = Dotot + 1
                i = i + 1
                ' Stops at the end of the detail table so the next mno comparison does not read
                ' past the last row.
                If pms.Mytable13.EOF Then
                    Exit Do
                End If
            Loop

            PrintLine(1, TAB(1), New String("-", 80))
            i = i + 1
            Print(1, TAB(1), "No. Of Items:" & LTrim(RTrim(pms.mytable11.Fields("noofitem").Value)))
            NewStr7.Value = RSet(LTrim(Format(Val(WCOLDR), "########0.00")), Len(NewStr7.Value))
            Print(1, TAB(50), NewStr7.Value)
            NewStr7.Value = RSet(LTrim(Format(Val(WCOLCR), "########0.00")), Len(NewStr7.Value))
            Print(1, TAB(65), NewStr7.Value)
            i = i + 1
            PrintLine(1, TAB(2), New String("-", 80))
            i = i + 1

            ' Any payment mode other than "C" adds cheque or DD number, dates and bank lines.
            If pms.mytable11.Fields("mop").Value <> "C" Then
                Print(1, TAB(1), "CH / DD No.:" & pms.mytable11.Fields("mopno").Value)
                PrintLine(1, TAB(40), "Date      :" & Format(CDate(pms.mytable11.Fields("mopdate").Value), "dd/MM/yyyy"))
                i = i + 1
                Print(1, TAB(1), "Bank       :" & pms.mytable11.Fields("mopbank").Value)
                PrintLine(1, TAB(40), "Payable At:" & Format(CDate(pms.mytable11.Fields("moppay").Value), "dd/MM/yyyy"))
                i = i + 1
            End If
            ' A narration over 60 characters is split. A 75-character text gives 60 characters,
            ' then 15 on a line indented 12 spaces to sit under the text after "Narration  :".
            If Len(RTrim(pms.mytable11.Fields("narration").Value)) > 60 Then
                PrintLine(1, TAB(1), "Narration  :" & Mid(pms.mytable11.Fields("narration").Value, 1, 60))
                i = i + 1
                PrintLine(1, TAB(1), "            " & Mid(pms.mytable11.Fields("narration").Value, 61))
                i = i + 1
            Else
                PrintLine(1, TAB(1), "Narration  :" & pms.mytable11.Fields("narration").Value)
                i = i + 1
            End If
            Print(1, Chr(14))
            ' The message comes from the current record of Mytable327, which is not moved here.
            PrintLine(1, TAB(10), pms.Mytable327.Fields("vouchermessage").Value)
            PrintLine(1, Chr(18))
            i = i + 1
            If TDSRate > 0 Then
                rst = Nothing
                ' Fetches type-4 adjustments whose fromno equals the trimmed voucher number.
                ' Single quotes are doubled so the SQL literal stays intact.
                rst = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where fromno ='" & Replace(LTrim(RTrim(vou)), "'", "''") & "' and type = 4", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' The count check keeps MoveFirst off an empty recordset.
                If rst.RecordCount > 0 Then
                    rst.MoveFirst()
                    Do While Not rst.EOF
                        [type] = rst.Fields("totype").Value
                        ' Purchase rows take invoice number, date and amount from Mytable. Opening
                        ' rows use tono as the number and Mytable323's date and dramount. Other
                        ' types print nothing.
                        If LTrim(RTrim([type])) = "Purchase" Then
                            pms.Mytable.Seek("=", rst.Fields("tono").Value)
                            If pms.Mytable.NoMatch = False Then
                                PrintLine(1, TAB(1), "[#]" & "Inv. No.:" & AllTrim((pms.Mytable.Fields("invno").Value)) & " Dt.:" & Format(CDate(pms.Mytable.Fields("invdate").Value), "dd/MM/yy") & " Total:" & Format((AllTrimT(Val(pms.Mytable.Fields("invamt").Value.ToString))), "########0.00") & " Adj.Amt :" & Format((AllTrimT(Val(rst.Fields("amount").Value.ToString))), "#######0.00"))
                            End If
                        ElseIf LTrim(RTrim([type])) = "Opening" Then
                            pms.Mytable323.Seek("=", rst.Fields("tono").Value)
                            If pms.Mytable323.NoMatch = False Then
                                PrintLine(1, TAB(1), "[#]" & "Inv. No.:" & AllTrim((rst.Fields("tono").Value)) & " Dt.:" & Format(CDate(pms.Mytable323.Fields("date").Value), "dd/MM/yy") & " Total:" & Format((AllTrimT(Val(pms.Mytable323.Fields("dramount").Value.ToString))), "########0.00") & " Adj.Amt :" & Format((AllTrimT(Val(rst.Fields("amount").Value.ToString))), "#######0.00"))
                            End If
                        End If
                        rst.MoveNext()
                    Loop
                End If
            End If


            PrintLine(1, " ")
            ' RSet into the 80-character string pushes "For <name>" to the right margin; a longer
            ' text keeps only its first 80 characters.
            NewStr1.Value = RSet("For " + pms.Mytable1000.Fields("name").Value, Len(NewStr1.Value))
            PrintLine(1, NewStr1.Value)
            i = i + 1
            PrintLine(1, " ")
            i = i + 1
            PrintLine(1, " ")
            i = i + 1
            NewStr1.Value = RSet("Authorised Signatory  ", Len(NewStr1.Value))
            PrintLine(1, NewStr1.Value)
            i = i + 1
            ' Four blank lines separate this voucher from the next one in the file.
            For j = 1 To 4
                PrintLine(1, "  ")
            Next
l1:
            ' Val turns the number numeric before adding one, so "9" becomes 10 and the range
            ' check compares numbers.
            vous = Val(vous) + 1
        End While
        ' The file is closed before the dialog opens, so all vouchers in the range are fully
        ' written first.
        FileClose(1)
        PrintDialog.ShowDialog()
    End Sub

End Module
