' Finds the order-value discount that applies when one party buys one product at a given amount,
' and returns the rates through the ByRef arguments. It first seeks the product in Mytable8 to get
' its company code and group name. It then runs a fixed cascade of queries on the discount table,
' all restricted to ordervalueDis=True, from the narrowest rule (this party and this product) to
' the broadest (no party, state, product, group or company), and stops at the first query that
' returns a row. Each level is tried twice: first for a closed amount slab, then for an open-ended
' slab whose ToAmt is zero. The matched row's lessby goes into the module-level variable less and
' its other rate columns go into the ByRef outputs, after which flags on Mytable328's current
' record are tested before the function returns.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module7
    ''' <summary>
    ''' Returns the string "0" when the product code is not found in Mytable8. On every other path
    ''' the result is never assigned, so Return Nothing and Exit Function both hand back Nothing,
    ''' and the caller gets the discount figures only through dis, Dis1, dis2, dis3, RsDis, disamt
    ''' and the module variable less. An output is written only when a row matches, so a caller that
    ''' passes its own variables keeps their earlier values when no rule applies. Omitted optional
    ''' arguments start at 0.
    ''' </summary>
    Public Function DiscountMasterDistribution_ReturnValAmount(ByRef asFrm As System.Windows.Forms.Form, ByRef P_PCODE As Object, ByRef P_PNo1 As Object, ByRef InvType As Object, ByRef FromAmt As Object, Optional ByRef dis As Double = 0, Optional ByRef Dis1 As Double = 0, Optional ByRef dis2 As Double = 0, Optional ByRef dis3 As Double = 0, Optional ByRef RsDis As Double = 0, Optional ByRef disamt As Double = 0) As Object
        ' With Resume Next, any statement that fails is skipped and execution goes on with the
        ' next one. For example, a Null rate column cannot be converted into a Double, so that
        ' single output keeps its earlier value while the columns after it are still copied.
        On Error Resume Next
        Dim rss As Dao.Recordset
        Dim PartyCode As Long
        Dim ProdCode As Object
        ' FixedLengthString pads or cuts the group name read from the product record to 20
        ' characters, which is why every query trims it before putting it into the SQL text.
        Dim GroupName As New VB6.FixedLengthString(20)
        Dim a As Object
        ' Seek works only on a table-type recordset whose Index is set; "product1" is the index
        ' that the product-code Seek below searches.
        Mytable8.Index = "product1"
        ' less is module-level, so it is reset here and reads 0 when no discount row matches; the
        ' ByRef outputs are not reset.
        less = 0
        Dim SQL As String
        Dim compCode As Long
        Dim n As Integer = 1


        ' If P_PCODE cannot be converted to a Long, the error is skipped and PartyCode stays at
        ' its initial 0, so the party-level queries then search for partycode = 0.
        PartyCode = CLng(P_PCODE)
        ProdCode = P_PNo1
        Mytable8.Index = "product1"
        ' Seek "=" moves to a product row whose product1 key equals ProdCode, and NoMatch reports
        ' whether such a row was found.
        Mytable8.Seek("=", ProdCode)
        If Mytable8.NoMatch = False Then
            ' The product's company code is used by the company-level queries (party, state and
            ' global), each of which also requires prodcode=0 and a blank group.
            compCode = Mytable8.Fields("company").Value
            ' The product's group name drives the group-level queries, each of which requires
            ' prodcode=0 and companycode=0.
            GroupName.Value = Mytable8.Fields("groupname").Value
        Else
            ' Without the product record there is no company or group to match on, so the lookup
            ' stops here; less is already 0 and the ByRef outputs are left untouched.
            Return "0"
        End If

        'discount in area and add
        rss = Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and prodcode=" & ProdCode.ToString.Trim & " and companycode=0" & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And ordervalueDis=True And (" & LTrim(Str(FromAmt)) & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Level 1 is this party and this exact product, with companycode 0 and a blank group. The
        ' bounded form needs both FromAmt and ToAmt above 0 and the passed amount between them; an
        ' amount of 1500 matches a 1000–2000 slab. A freshly opened DAO dynaset has a RecordCount
        ' of 0 when it is empty and at least 1 otherwise, so > 0 means any row matched. The values
        ' come from the first row, and since there is no ORDER BY, the engine decides which of
        ' several matching rows that is.
        If rss.RecordCount > 0 Then
            ' Column-to-output mapping, repeated unchanged at every level: lessby to less, cash to
            ' dis, credit to Dis1, credit2 to dis2, credit3 to dis3, rsdis to RsDis, disamt to
            ' disamt.
            less = rss.Fields("lessby").Value
            dis = rss.Fields("cash").Value
            Dis1 = rss.Fields("credit").Value
            dis2 = rss.Fields("credit2").Value
            dis3 = rss.Fields("credit3").Value
            RsDis = rss.Fields("rsdis").Value
            disamt = rss.Fields("disamt").Value
        Else
            ' The open-ended form accepts rows with ToAmt = 0 and the amount at or above FromAmt.
            ' With an amount of 1500, a row with FromAmt 1000 and ToAmt 0 matches here. So does a
            ' row with both columns 0 (1500 >= 0), even though the bounded form rejected it
            ' because FromAmt was not above 0. The bounded form is always tried first, so a closed
            ' slab wins over an open-ended one at the same level.
            rss = Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and prodcode=" & ProdCode.ToString.Trim & " and companycode=0" & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName = Null) And ordervalueDis=True And (" & Val(FromAmt).ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rss.RecordCount > 0 Then
                less = rss.Fields("lessby").Value
                dis = rss.Fields("cash").Value
                Dis1 = rss.Fields("credit").Value
                dis2 = rss.Fields("credit2").Value
                dis3 = rss.Fields("credit3").Value
                RsDis = rss.Fields("rsdis").Value
                disamt = rss.Fields("disamt").Value
            Else
                ' Level 2 is this party and the product's group, with prodcode and companycode
                ' both 0. Single quotes in the group name are doubled so that the name stays
                ' inside the Jet string literal.
                rss = Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and groupname='" & GroupName.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And ordervalueDis=True And (" & Val(FromAmt).ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rss.RecordCount > 0 Then
                    less = rss.Fields("lessby").Value
                    dis = rss.Fields("cash").Value
                    Dis1 = rss.Fields("credit").Value
                    dis2 = rss.Fields("credit2").Value
                    dis3 = rss.Fields("credit3").Value
                    RsDis = rss.Fields("rsdis").Value
                    disamt = rss.Fields("disamt").Value
                Else
                    ' Open-ended slab for the party and group level.
                    rss = Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and groupname='" & GroupName.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And ordervalueDis=True And (" & Val(FromAmt).ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rss.RecordCount > 0 Then
                        less = rss.Fields("lessby").Value
                        dis = rss.Fields("cash").Value
                        Dis1 = rss.Fields("credit").Value
                        dis2 = rss.Fields("credit2").Value
                        dis3 = rss.Fields("credit3").Value
                        RsDis = rss.Fields("rsdis").Value
                        disamt = rss.Fields("disamt").Value
                    Else
                        ' Level 3 is this party and the product's company code, with prodcode 0
                        ' and a blank group.
                        rss = Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and companycode=" & compCode.ToString.Trim & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) and prodcode=0 And ordervalueDis=True And (" & Val(FromAmt).ToString & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rss.RecordCount > 0 Then
                            less = rss.Fields("lessby").Value
                            dis = rss.Fields("cash").Value
                            Dis1 = rss.Fields("credit").Value
                            dis2 = rss.Fields("credit2").Value
                            dis3 = rss.Fields("credit3").Value
                            RsDis = rss.Fields("rsdis").Value
                            disamt = rss.Fields("disamt").Value
                        Else
                            ' Open-ended slab for the party and company level. Str puts a leading
                            ' space before non-negative numbers and always uses a period as the
                            ' decimal separator; LTrim and RTrim remove the space before the
                            ' number goes into the SQL.
                            rss = Db.OpenRecordset("select discount.* from discount where partycode = " & LTrim(RTrim(Str(PartyCode))) & " and companycode=" & LTrim(RTrim(Str(compCode))) & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) and prodcode=0 And ordervalueDis=True And (" & LTrim(Str(FromAmt)) & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rss.RecordCount > 0 Then
                                less = rss.Fields("lessby").Value
                                dis = rss.Fields("cash").Value
                                Dis1 = rss.Fields("credit").Value
                                dis2 = rss.Fields("credit2").Value
                                dis3 = rss.Fields("credit3").Value
                                RsDis = rss.Fields("rsdis").Value
                                disamt = rss.Fields("disamt").Value
                            Else
                                'discount in state and add
                                rss = Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 " & " and prodcode=" & ProdCode.ToString.Trim & " and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                ' Level 4 moves from party rules to rules for the party's state.
                                ' The subquery follows party.partydistrict to district.areano and
                                ' then area.stateno to find the state numbers. partycode must be 0
                                ' here, so only state-wide rows are considered; this level matches
                                ' this exact product with companycode 0 and a blank group.
                                If rss.RecordCount > 0 Then
                                    less = rss.Fields("lessby").Value
                                    dis = rss.Fields("cash").Value
                                    Dis1 = rss.Fields("credit").Value
                                    dis2 = rss.Fields("credit2").Value
                                    dis3 = rss.Fields("credit3").Value
                                    RsDis = rss.Fields("rsdis").Value
                                    disamt = rss.Fields("disamt").Value
                                Else
                                    ' Open-ended slab for the state and product level.
                                    rss = Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 " & " and prodcode=" & ProdCode.ToString.Trim & " and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                    If rss.RecordCount > 0 Then
                                        less = rss.Fields("lessby").Value
                                        dis = rss.Fields("cash").Value
                                        Dis1 = rss.Fields("credit").Value
                                        dis2 = rss.Fields("credit2").Value
                                        dis3 = rss.Fields("credit3").Value
                                        RsDis = rss.Fields("rsdis").Value
                                        disamt = rss.Fields("disamt").Value
                                    Else
                                        ' Level 5 is the party's state and the product's group,
                                        ' with partycode, prodcode and companycode all 0.
                                        SQL = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 " & " and groupname='" & GroupName.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))"
                                        rss = Db.OpenRecordset(SQL, Dao.RecordsetTypeEnum.dbOpenDynaset)
                                        If rss.RecordCount > 0 Then
                                            less = rss.Fields("lessby").Value
                                            dis = rss.Fields("cash").Value
                                            Dis1 = rss.Fields("credit").Value
                                            dis2 = rss.Fields("credit2").Value
                                            dis3 = rss.Fields("credit3").Value
                                            RsDis = rss.Fields("rsdis").Value
                                            disamt = rss.Fields("disamt").Value
                                        Else
                                            ' Open-ended slab for the state and group level.
                                            SQL = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 " & " and groupname='" & GroupName.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0))"
                                            rss = Db.OpenRecordset(SQL, Dao.RecordsetTypeEnum.dbOpenDynaset)
                                            If rss.RecordCount > 0 Then
                                                less = rss.Fields("lessby").Value
                                                dis = rss.Fields("cash").Value
                                                Dis1 = rss.Fields("credit").Value
                                                dis2 = rss.Fields("credit2").Value
                                                dis3 = rss.Fields("credit3").Value
                                                RsDis = rss.Fields("rsdis").Value
                                                disamt = rss.Fields("disamt").Value
                                            Else
                                                ' Level 6 is the party's state and the product's
                                                ' company code, with partycode and prodcode 0 and a
                                                ' blank group.
                                                rss = Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 and companycode=" & compCode.ToString.Trim & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) and prodcode=0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                If rss.RecordCount > 0 Then
                                                    less = rss.Fields("lessby").Value
                                                    dis = rss.Fields("cash").Value
                                                    Dis1 = rss.Fields("credit").Value
                                                    dis2 = rss.Fields("credit2").Value
                                                    dis3 = rss.Fields("credit3").Value
                                                    RsDis = rss.Fields("rsdis").Value
                                                    disamt = rss.Fields("disamt").Value
                                                Else
                                                    ' Open-ended slab for the state and company level.
                                                    rss = Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 and companycode=" & compCode.ToString.Trim & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) and prodcode=0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >=FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                    If rss.RecordCount > 0 Then
                                                        less = rss.Fields("lessby").Value
                                                        dis = rss.Fields("cash").Value
                                                        Dis1 = rss.Fields("credit").Value
                                                        dis2 = rss.Fields("credit2").Value
                                                        dis3 = rss.Fields("credit3").Value
                                                        RsDis = rss.Fields("rsdis").Value
                                                        disamt = rss.Fields("disamt").Value
                                                    Else
                                                        ' Level 7 is the party's state with product, company
                                                        ' and group all empty, so the row covers any product
                                                        ' sold to a party in that state.
                                                        rss = Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) and prodcode=0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                        If rss.RecordCount > 0 Then
                                                            less = rss.Fields("lessby").Value
                                                            dis = rss.Fields("cash").Value
                                                            Dis1 = rss.Fields("credit").Value
                                                            dis2 = rss.Fields("credit2").Value
                                                            dis3 = rss.Fields("credit3").Value
                                                            RsDis = rss.Fields("rsdis").Value
                                                            disamt = rss.Fields("disamt").Value
                                                        Else
                                                            ' Open-ended slab for the state-wide level.
                                                            rss = Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & PartyCode.ToString.Trim & ")" & " And partycode = 0 and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName = Null) and prodcode=0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                            If rss.RecordCount > 0 Then
                                                                less = rss.Fields("lessby").Value
                                                                dis = rss.Fields("cash").Value
                                                                Dis1 = rss.Fields("credit").Value
                                                                dis2 = rss.Fields("credit2").Value
                                                                dis3 = rss.Fields("credit3").Value
                                                                RsDis = rss.Fields("rsdis").Value
                                                                disamt = rss.Fields("disamt").Value
                                                            Else
                                                                'add
                                                                rss = Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 and prodcode =" & ProdCode.ToString.Trim & " And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                ' Level 8 is the first general rule: partycode and
                                                                ' statecode are both 0, so the row applies to every
                                                                ' party, and it is tied to this exact product with
                                                                ' companycode 0 and a blank group.
                                                                If rss.RecordCount > 0 Then
                                                                    less = rss.Fields("lessby").Value
                                                                    dis = rss.Fields("cash").Value
                                                                    Dis1 = rss.Fields("credit").Value
                                                                    dis2 = rss.Fields("credit2").Value
                                                                    dis3 = rss.Fields("credit3").Value
                                                                    RsDis = rss.Fields("rsdis").Value
                                                                    disamt = rss.Fields("disamt").Value
                                                                Else
                                                                    ' Open-ended slab for the general product level.
                                                                    rss = Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 and prodcode =" & ProdCode.ToString.Trim & " And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                    If rss.RecordCount > 0 Then
                                                                        less = rss.Fields("lessby").Value
                                                                        dis = rss.Fields("cash").Value
                                                                        Dis1 = rss.Fields("credit").Value
                                                                        dis2 = rss.Fields("credit2").Value
                                                                        dis3 = rss.Fields("credit3").Value
                                                                        RsDis = rss.Fields("rsdis").Value
                                                                        disamt = rss.Fields("disamt").Value
                                                                    Else 'add
                                                                        ' Level 9 is a general rule for the product's group,
                                                                        ' applying to every party, with prodcode and
                                                                        ' companycode 0.
                                                                        rss = Db.OpenRecordset("select discount.* from discount where partycode = 0 and groupname ='" & GroupName.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                        If rss.RecordCount > 0 Then
                                                                            less = rss.Fields("lessby").Value
                                                                            dis = rss.Fields("cash").Value
                                                                            Dis1 = rss.Fields("credit").Value
                                                                            dis2 = rss.Fields("credit2").Value
                                                                            dis3 = rss.Fields("credit3").Value
                                                                            RsDis = rss.Fields("rsdis").Value
                                                                            disamt = rss.Fields("disamt").Value
                                                                        Else
                                                                            ' Open-ended slab for the general group level.
                                                                            rss = Db.OpenRecordset("select discount.* from discount where partycode = 0 and groupname ='" & GroupName.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                            If rss.RecordCount > 0 Then
                                                                                less = rss.Fields("lessby").Value
                                                                                dis = rss.Fields("cash").Value
                                                                                Dis1 = rss.Fields("credit").Value
                                                                                dis2 = rss.Fields("credit2").Value
                                                                                dis3 = rss.Fields("credit3").Value
                                                                                RsDis = rss.Fields("rsdis").Value
                                                                                disamt = rss.Fields("disamt").Value
                                                                            Else

                                                                                ' Level 10 is a general rule for the product's
                                                                                ' company code, applying to every party, with
                                                                                ' prodcode 0 and a blank group.
                                                                                rss = Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode =" & compCode.ToString.Trim & " and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                                If rss.RecordCount > 0 Then
                                                                                    less = rss.Fields("lessby").Value
                                                                                    dis = rss.Fields("cash").Value
                                                                                    Dis1 = rss.Fields("credit").Value
                                                                                    dis2 = rss.Fields("credit2").Value
                                                                                    dis3 = rss.Fields("credit3").Value
                                                                                    RsDis = rss.Fields("rsdis").Value
                                                                                    disamt = rss.Fields("disamt").Value
                                                                                Else
                                                                                    ' Open-ended slab for the general company level.
                                                                                    rss = Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode =" & compCode.ToString.Trim & " and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName = Null) And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                                    If rss.RecordCount > 0 Then
                                                                                        less = rss.Fields("lessby").Value
                                                                                        dis = rss.Fields("cash").Value
                                                                                        Dis1 = rss.Fields("credit").Value
                                                                                        dis2 = rss.Fields("credit2").Value
                                                                                        dis3 = rss.Fields("credit3").Value
                                                                                        RsDis = rss.Fields("rsdis").Value
                                                                                        disamt = rss.Fields("disamt").Value
                                                                                    Else
                                                                                        ' Level 11 is a blanket rule for this party alone,
                                                                                        ' with statecode, product, company and group all
                                                                                        ' zero. It is reached only after every state and
                                                                                        ' general product, group and company rule has
                                                                                        ' failed, so those rules override it.
                                                                                        rss = Db.OpenRecordset("select discount.* from discount where partycode =" & PartyCode.ToString.Trim & " and companycode =0 and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                                        If rss.RecordCount > 0 Then
                                                                                            less = rss.Fields("lessby").Value
                                                                                            dis = rss.Fields("cash").Value
                                                                                            Dis1 = rss.Fields("credit").Value
                                                                                            dis2 = rss.Fields("credit2").Value
                                                                                            dis3 = rss.Fields("credit3").Value
                                                                                            RsDis = rss.Fields("rsdis").Value
                                                                                            disamt = rss.Fields("disamt").Value
                                                                                        Else
                                                                                            ' Open-ended slab for the blanket party level.
                                                                                            rss = Db.OpenRecordset("select discount.* from discount where partycode =" & PartyCode.ToString.Trim & " and companycode =0 and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >=FromAmt And (ToAmt=0))", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                                            If rss.RecordCount > 0 Then
                                                                                                less = rss.Fields("lessby").Value
                                                                                                dis = rss.Fields("cash").Value
                                                                                                Dis1 = rss.Fields("credit").Value
                                                                                                dis2 = rss.Fields("credit2").Value
                                                                                                dis3 = rss.Fields("credit3").Value
                                                                                                RsDis = rss.Fields("rsdis").Value
                                                                                                disamt = rss.Fields("disamt").Value
                                                                                            Else
                                                                                                rss = Nothing
                                                                                                ' Level 12 is the catch-all row: every key is zero
                                                                                                ' and the group is blank, so it covers any party and
                                                                                                ' any product when nothing narrower matched.
                                                                                                SQL = "select discount.* from discount where partycode=0 and companycode=0 and prodcode=0 and (len(ltrim(rtrim(groupname)))=0 or GroupName=Null) And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " between FromAmt And ToAmt And (FromAmt>0 And ToAmt>0))"
                                                                                                rss = Db.OpenRecordset(SQL, Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                                                If rss.RecordCount > 0 Then
                                                                                                    less = rss.Fields("lessby").Value
                                                                                                    dis = rss.Fields("cash").Value
                                                                                                    Dis1 = rss.Fields("credit").Value
                                                                                                    dis2 = rss.Fields("credit2").Value
                                                                                                    dis3 = rss.Fields("credit3").Value
                                                                                                    RsDis = rss.Fields("rsdis").Value
                                                                                                    disamt = rss.Fields("disamt").Value
                                                                                                Else
                                                                                                    rss = Nothing
                                                                                                    ' Last query, the open-ended catch-all. If it also
                                                                                                    ' returns no row, every output keeps its incoming
                                                                                                    ' value and less stays 0.
                                                                                                    rss = Db.OpenRecordset("select discount.* from discount where partycode=0 and companycode=0 and prodcode=0 and (len(ltrim(rtrim(groupname)))=0 or GroupName=Null) And Statecode =0 And ordervalueDis=True And (" & FromAmt.ToString.Trim & " >= FromAmt And (ToAmt=0)) ", Dao.RecordsetTypeEnum.dbOpenDynaset)
                                                                                                    If rss.RecordCount > 0 Then
                                                                                                        less = rss.Fields("lessby").Value
                                                                                                        dis = rss.Fields("cash").Value
                                                                                                        Dis1 = rss.Fields("credit").Value
                                                                                                        dis2 = rss.Fields("credit2").Value
                                                                                                        dis3 = rss.Fields("credit3").Value
                                                                                                        RsDis = rss.Fields("rsdis").Value
                                                                                                        disamt = rss.Fields("disamt").Value
                                                                                                    Else
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        If Mytable328.Fields("threediscount").Value = True Then
        End If
        ' When BookMultiDiscount is set on Mytable328's current record, the function returns at
        ' once if credit and credit2 are both positive, with or without credit3. Otherwise control
        ' falls through to Exit Function, which also yields Nothing because the result is never
        ' assigned.
        If Mytable328.Fields("BookMultiDiscount").Value = True Then
            ' The three-rate test comes before the two-rate test because any row that passes the
            ' first would also pass the second.
            If Dis1 > 0 And dis2 > 0 And dis3 > 0 Then
                Return Nothing
            ElseIf Dis1 > 0 And dis2 > 0 Then
                Return Nothing
            ElseIf Dis1 > 0 Then
            End If
        Else
            ' When BookMultiDiscount is not set and MultiDiscount is non-zero, a positive dis2
            ' leads to Return Nothing whether Dis1 is positive or zero.
            If Mytable328.Fields("MultiDiscount").Value <> 0 Then
                If Dis1 > 0 And dis2 > 0 Then
                    Return Nothing
                ElseIf Dis1 = 0 And dis2 > 0 Then
                    Return Nothing
                ElseIf Dis1 > 0 Then
                End If
            Else
            End If
        End If

        ' Exit Function stops normal control before the ErrorHandler block, so its message box is
        ' never shown on the normal path.
        Exit Function
ErrorHandler:
        ' Shows the error text and then continues with the statement after the one that failed.
        MsgBox(Err.Description)
        Resume Next
    End Function
End Module
