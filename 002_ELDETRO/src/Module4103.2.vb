' Computes the price, discount, tax and grand-total fields of Form4103 from its text boxes,
' validates the entry before it is accepted, and looks up the discount that applies to the
' selected party and product. DiscountMasterReplaceOut stores the matched row's lessby percentage
' in the module-level less, and ReplaceOutCalTotal reads less to shrink the line's less amount, so
' the lookup must run first for that reduction to take effect. ReplaceOutCheck returns 2 on the
' first missing field. Every routine uses On Error Resume Next, so a failing line is skipped
' silently and the form keeps whatever earlier lines wrote.
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module4103
    ''' <summary>
    ''' Recomputes one line's subtotal, less amount and tax, then the bill's round-off and grand
    ''' total, writing each result back into the form as text with two decimals.
    ''' </summary>
    Public Sub ReplaceOutCalTotal(ByVal form4103 As Form4103)
        On Error Resume Next

        Dim Totalamt As Double
        Dim GrandTotal As Double
        Dim RoundOff As Double
        Dim subtotal As Double
        Dim lessamt As Double
        Dim taxamt As Double
        Dim RATE As Double


        ' A positive rate from MrpInclusiveRate replaces the rate in Text8; zero or a negative
        ' result leaves the user's rate unchanged.
        RATE = MrpInclusiveRate(Val(form4103.Text43.Text), form4103.Combo10.Text)
        If (RATE > 0) Then
            form4103.Text8.Text = RATE
        End If


        ' Example: quantity 10 at rate 50 gives subtotal 500; Text32 of 10 gives lessamt 50; a
        ' less of 20 then cuts that to 50 - 10 = 40.
        subtotal = Val(form4103.Text23.Text) * Val(form4103.Text8.Text)
        lessamt = subtotal * Val(form4103.Text32.Text) / 100
        If less > 0 Then lessamt = lessamt - (lessamt * less / 100)
        form4103.Text33.Text = Format(Val(lessamt), "########0.00")
        taxamt = pms.TaxCal(Val(form4103.Text8.Text), Val(form4103.Text43.Text), Val(form4103.Text23.Text),
                                                     Val(form4103.Text19.Text), Val(form4103.Text32.Text),
                                                     form4103.Combo10.Text, 0, 0, 0, 0, Val(form4103.Text41.Text), 0, 0)
        form4103.Text35.Text = Format(Val(taxamt), "########0.00")
        form4103.Text9.Text = Format(Val(subtotal), "########0.00")
        ' Totalamt comes from Text12, Text40 and Text4 already on the form, not from the subtotal
        ' or tax computed just above.
        Totalamt = Val(form4103.Text12.Text) + Val(form4103.Text40.Text) - Val(form4103.Text4.Text)
        ' When Text11 is zero or negative, RoundOff stays 0 and Text10 keeps its previous text.
        If Val(form4103.Text11.Text) > 0 Then
            RoundOff = Totalamt * Val(form4103.Text11.Text) / 100
            form4103.Text10.Text = Format(Val(RoundOff), "########0.00")
        End If

        GrandTotal = Totalamt - RoundOff
        GrandTotal = GrandTotal + Val(form4103.Text31.Text)
        ' Text52 holds the rounding adjustment, e.g. 1234.56 gives 0.44. Math.Round rounds halves
        ' to even by default, so 1234.5 gives 1234 and an adjustment of -0.50.
        form4103.Text52.Text = Format(Math.Round(GrandTotal) - GrandTotal, "########0.00")
        form4103.Text14.Text = Format(Math.Round(GrandTotal), "########0.00")
        Totalamt = 0 : RoundOff = 0 : subtotal = 0 : lessamt = 0 : taxamt = 0 : GrandTotal = 0 : RATE = 0

    End Sub


    ''' <summary>
    ''' Returns 2 when a check fails and otherwise Nothing, because the function has no declared
    ''' type and never assigns a success value.
    ''' </summary>
    Public Function ReplaceOutCheck(ByVal Form4103)
        On Error Resume Next

        pms.Mytable4103.Index = "sale1"
        ' The invoice number is required only when Menu4103 is 201; menus 202 and 203 skip that
        ' check.
        If Menu4103 = 201 Then
            If Val(Form4103.Text5.Text) = 0 Then
                MsgBox("Please Enter The Invoice No.")
                Form4103.Text5.Focus()
                ReplaceOutCheck = 2
                Exit Function
            End If
        ElseIf Menu4103 = 202 Or Menu4103 = 203 Then
        End If
        ' The ElseIf chain stops at the first failing field, so only one message and one focus
        ' change happen per call.
        If Form4103.txtParty.Text.Trim = "" Then
            MsgBox("Please Select The Party")
            Form4103.txtParty.Focus()
            ReplaceOutCheck = 2
        ElseIf DateFormatDll.Module1.IsMaskDateBlank(Form4103.Text6) Then
            MsgBox("Please Enter The Invoice Date")
            Form4103.Text6.Focus()
            ReplaceOutCheck = 2
        ElseIf (Val(Form4103.Text20.Text) = 0) Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product")
            Form4103.txtPrd.Focus()
            ReplaceOutCheck = 2
        ElseIf (Form4103.Combo9.Text.ToString.Trim.Length = 0) Then
            Form4103.Combo9.Text = "Credit"
            Form4103.Combo9.Focus()
            ReplaceOutCheck = 2
        Else
        End If
    End Function


    ''' <summary>
    ''' Returns the cash or credit rate of the first matching discount row, chosen by Combo9, and
    ''' sets less to that row's lessby; returns Nothing when the party, the product or its master
    ''' record is missing, or when no row matches.
    ''' </summary>
    Public Function DiscountMasterReplaceOut(ByVal Form4103)
        On Error Resume Next
        Dim partyname As String = String.Empty
        Dim prodname As String = String.Empty
        Dim sql As String = String.Empty
        Dim sql1 As String = String.Empty
        Dim sql2 As String = String.Empty
        Dim sql3 As String = String.Empty
        Dim sql4 As String = String.Empty
        Dim sql5 As String = String.Empty
        Dim sql6 As String = String.Empty
        Dim sql7 As String = String.Empty
        Dim sql8 As String = String.Empty
        Dim Rec1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim p As Integer
        Dim advance As Double
        Dim pr As Integer
        Dim pa As Integer
        Dim com As Integer
        Dim grp As New VB6.FixedLengthString(20)
        Dim Ccode As Integer
        pms.Mytable8.Index = "product1"
        ' Resetting less first keeps a failed lookup from leaving the previous product's
        ' percentage in effect.
        less = 0
        ' Any payment text other than exactly Cash selects the credit column.
        If Form4103.Combo9.Text = "Cash" Then
            Ccode = 2
        Else
            Ccode = 1
        End If
        partyname = Form4103.txtParty.Text.Trim
        If partyname = "" Then Exit Function
        pa = Val(Form4103.txtPcode.Text)
        prodname = Form4103.txtPrd.Text.Trim
        If prodname = "" Then Exit Function
        p = prodname.LastIndexOf(" ") + 1
        pr = Val(Form4103.txtPno.Text)
        ' Seeks the product master by the number in txtPno; if it is not found the function exits
        ' with less still 0.
        pms.Mytable8.Seek("=", pr)
        If Not pms.Mytable8.NoMatch Then
            com = pms.Mytable8.Fields("company").Value
            ' grp is a 20-character fixed-length string, so the group name is padded or cut to 20
            ' characters, which is why every query trims it.
            grp.Value = pms.Mytable8.Fields("groupname").Value
        Else
            Exit Function
        End If
        ' Rules are tried from most to least specific, and the first query that returns a row
        ' wins. With a DAO dynaset, RecordCount is above zero as soon as any row exists, and only
        ' the first row is read.
        sql = "select cash,credit,lessby from discount where partycode = " + pa.ToString().Trim() & " and prodcode=" & pr.ToString().Trim() & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        Rec1 = pms.Db.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        ' Single quotes in the group name are doubled so the name stays one SQL string literal.
        sql8 = "select cash,credit,lessby from discount where partycode = " + pa.ToString().Trim() & " and groupname='" & grp.Value.Trim().Replace("'", "''") & "' and prodcode=0 and companycode=0"
        Rec1 = pms.Db.OpenRecordset(sql8, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        sql1 = "select cash,credit,lessby from discount where partycode = " + pa.ToString().Trim() & " and companycode=" & com.ToString().Trim() & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
        Rec1 = pms.Db.OpenRecordset(sql1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        ' After the three party-specific rules, the lookup falls back to rows with partycode 0,
        ' which apply to every party.
        sql2 = "select cash,credit,lessby from discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & pr.ToString().Trim

        Rec1 = pms.Db.OpenRecordset(sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        sql5 = "select cash,credit,lessby from discount where partycode = 0 and groupname ='" & grp.Value.Trim().Replace("'", "''") & "' and prodcode=0 and companycode=0"
        Rec1 = pms.Db.OpenRecordset(sql5, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        sql3 = "select cash,credit,lessby from discount where partycode = 0 and companycode =" & com.ToString().Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        Rec1 = pms.Db.OpenRecordset(sql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        ' The party's blanket rule is tried only after the all-party product, group and company
        ' rules, so a general product discount outranks it.
        sql4 = "select cash,credit,lessby from discount where partycode =" & pa.ToString().Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        Rec1 = pms.Db.OpenRecordset(sql4, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        ' The row with every key at zero acts as the global default.
        sql6 = "Select cash,credit,lessby from discount where partycode=0 And companycode=0 And prodcode=0 And LEN(LTRIM(RTRIM(groupname)))=0"
        Rec1 = pms.Db.OpenRecordset(sql6, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rec1.RecordCount > 0 Then
            If Ccode = 2 Then advance = Rec1.Fields("cash").Value
            If Ccode = 1 Then advance = Rec1.Fields("credit").Value
            less = Rec1.Fields("lessby").Value
            DiscountMasterReplaceOut = advance
            Exit Function
        End If
        ' Reached only when no rule matched, so the function returns Nothing and less stays 0.
        Rec1 = Nothing : p = Nothing : advance = Nothing : pr = Nothing : pa = Nothing : com = Nothing
        grp = Nothing : Ccode = Nothing : sql = Nothing : sql1 = Nothing : sql2 = Nothing
        sql3 = Nothing : sql4 = Nothing : sql5 = Nothing : sql6 = Nothing : sql7 = Nothing
        sql8 = Nothing
    End Function


End Module
