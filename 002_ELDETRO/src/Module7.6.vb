' Finds the discount that applies to the chosen party and product and writes its cash or credit
' rate into the form's inclusive-discount textbox. The party code is read from the last word of
' the party text, and the product code from the product textbox's AccessibleDescription. A seek on
' pms.Mytable8 gives the product's company and group. A fixed ladder of discount queries then runs
' from most specific to most general, and the first query that returns rows supplies the values.
' The shared pms.less field is also set along the way.
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module7
    ''' <summary>
    ''' asFrm is late-bound and must expose Combo9, TextParty, TextPrd and txtDoInclusiveDiscount.
    ''' The real result is the textbox written at label L. The value returned is 0, except when the
    ''' party text is blank, where Exit Function returns Nothing.
    ''' </summary>
    Public Function DiscountMasterDistribution_DoInclusiveAfterDiscount(ByRef asFrm) As Object

        ' Any statement that fails is skipped. For example, reading a Null field into a Double
        ' leaves that variable at its earlier value, which is 0 if nothing was assigned yet.
        On Error Resume Next
        pms.Mytable8.Index = "product1"

        Dim ds As String
        Dim temp As Double
        Dim credit As Double
        Dim sql As String
        Dim x As Integer
        Dim strprd As String
        Dim rs As Recordset
        Dim cash As Double
        Dim credit2, credit3 As Double
        Dim rsdis, disamt ,CreditRaNew As Double
        Dim pcod As Object
        Dim pc, compc As Long
        Dim gname As New VB6.FixedLengthString(20)
        ' Reset first, so that when no discount row matches, pms.less does not keep the value from
        ' a previous call.
        pms.less = 0
        Dim chk As Integer

        ' Only the exact text "Cash" selects the cash rate; any other payment text falls to
        ' credit.
        If asFrm.Combo9.Text = "Cash" Then
            chk = 2
        Else
            chk = 1
        End If

        strprd = asFrm.TextParty.Text

        If strprd = "" Then
            Exit Function
        End If
        ' The party code is whatever follows the last space. For "ABC STORES 145", LastIndexOf
        ' gives 10, so x is 11 and Val("145") gives 145. With no space, x is 0 and the whole text
        ' goes to Val, which yields 0 for non-numeric text.
        x = strprd.LastIndexOf(" ") + 1
        pc = Val(strprd.Substring(x))

        strprd = asFrm.TextPrd.Text

        If strprd = "" Then
            Return 0
        End If

        For x = Len(strprd) To 1 Step -1

            If Mid(strprd, x, 1) = " " Then

                Exit For
            End If

        Next x
        ' Val turns a blank or non-numeric description into 0. That value then matches rows whose
        ' prodcode of 0 means any product.
        pcod = Val(asFrm.TextPrd.AccessibleDescription)

        pms.Mytable8.Index = "product1"
        ' The seek must find the product, because its company and group feed the later tiers. On
        ' no match the function returns without touching the textbox.
        pms.Mytable8.Seek("=", pcod)

        If Not pms.Mytable8.NoMatch Then
            compc = pms.Mytable8.Fields("company").Value
            ' gname is a 20-character fixed-length string, so the group name is padded or cut to
            ' 20 characters. Most of the queries below trim it before comparing.
            gname.Value = pms.Mytable8.Fields("groupname").Value
        Else
            Return 0
        End If
        ''checking whether pcode, group and product are same

        sql = "select discount.* from discount where partycode = " & pc.ToString.Trim & " and prodcode=" & pcod.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        ' First tier: a row for this exact party and product. In the discount table, 0 and a blank
        ' groupname act as "not restricted". Because every tier jumps to L on its first hit,
        ' moving a tier changes which rule takes precedence.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            ' Every tier copies the same seven fields from the first row it found. Only cash and
            ' credit reach the form; lessby goes to the shared pms.less.
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking whether pcode, group and all products are same
        sql = "select discount.* from discount where partycode = " & pc.ToString.Trim & " and groupname='" & Replace(gname.Value.ToString.Trim, "'", "''") & "' and prodcode=0 and companycode=0"
        ' Second tier: this party with the product's group, covering every product in that group.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking whether pcode, company and products are same
        sql = "select discount.* from discount where partycode = " & pc.ToString.Trim & " and companycode=" & compc.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
        ' Third tier: this party with the product's company, with no group or product restriction.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking whether pcode is same
        sql = "select discount.* from discount where partycode =" & pc.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0"
        ' Fourth tier: a party-wide row. It also requires statecode 0, so rows scoped to a state
        ' cannot match here.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If

        ''checking whether party with products
        sql = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & pc.ToString.Trim & ") And partycode = 0  and prodcode=" & pcod.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"

        ' Fifth tier: state-level rules. The subquery finds the party's state by walking party to
        ' district to area to state. It then matches rows with partycode 0 for that state and this
        ' product.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking whether party with group and all products
        sql = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & pc.ToString.Trim & ") And partycode = 0  and groupname='" & Replace(gname.Value.ToString, "'", "''") & "' and prodcode=0 and companycode=0"

        ' Sixth tier: a state-level rule for the product's group.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking whether party and company
        sql = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & pc.ToString.Trim & ") And partycode = 0 and companycode=" & compc.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"

        ' Seventh tier: a state-level rule for the product's company.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking whether party is same

        sql = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & pc.ToString.Trim & ") And partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"

        ' Eighth tier: a state-wide rule with no product, group or company restriction.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If

        ''checking products only
        sql = "select discount.* from discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0 and prodcode =" & pcod.ToString.Trim
        ' Ninth tier onward covers global rules with partycode and statecode both 0. This one
        ' matches on the product alone.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking groups only
        sql = "select discount.* from discount where partycode = 0 and groupname ='" & Replace(gname.Value.ToString.Trim, "'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0"
        ' Global rule for the product's group.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        End If
        ''checking companies only
        sql = "select discount.* from discount where partycode = 0 and companycode =" & compc.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0"
        ' Global rule for the product's company.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            cash = rs.Fields("cash").Value
            credit = rs.Fields("credit").Value
            credit2 = rs.Fields("credit2").Value
            credit3 = rs.Fields("credit3").Value
            rsdis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            GoTo L
        Else
            ' Last fallback: a fully unrestricted global row that serves as the default discount.
            sql = "select discount.* from discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0"
            rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then
                pms.less = rs.Fields("lessby").Value
                cash = rs.Fields("cash").Value
                credit = rs.Fields("credit").Value
                credit2 = rs.Fields("credit2").Value
                credit3 = rs.Fields("credit3").Value
                rsdis = rs.Fields("rsdis").Value
                disamt = rs.Fields("disamt").Value
                GoTo L
            Else
                ' No tier matched, so cash and credit are still 0. The textbox gets 0 and pms.less
                ' stays at its reset value of 0.
                GoTo L
            End If
        End If
L:

        ' The Double rate is converted to text when it is assigned. chk is always 1 or 2, so
        ' exactly one of these two branches runs.
        If chk = 1 Then
            asFrm.txtDoInclusiveDiscount.Text = credit
        End If

        If chk = 2 Then
            asFrm.txtDoInclusiveDiscount.Text = cash
        End If

        ' The return value carries no discount information. Callers must read
        ' txtDoInclusiveDiscount or pms.less instead.
        Return 0
    End Function

End Module
