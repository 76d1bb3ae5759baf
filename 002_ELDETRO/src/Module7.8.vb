' Looks up discount terms for a party and product by trying a fixed ladder of discount-table
' queries, from most specific to most general, and copies the first match into ByRef arguments and
' the shared pms.less field. The product row found in pms.Mytable8 supplies the company code and
' group name that several rungs filter on. Every query also requires FromAmt=0 and ToAmt=0, so
' rows with an amount range never take part here. Callers must have pms.Db, pms.Mytable8 and
' pms.Mytable328 open before calling. A small helper also reports whether a form holds a control
' with a given name.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module7
    ''' <summary>
    ''' Compares names with both sides upper-cased, so "txtRate" matches "TXTRATE". Only the form's
    ''' direct Controls collection is walked, so a control inside a panel or group box is not found.
    ''' A form with no controls returns False.
    ''' </summary>
    Public Function isControlAvailable(ByRef asFrm As Form, ByVal ctrlName As String) As Boolean
        Dim ctrl As Control
        For Each ctrl In asFrm.Controls
            If ctrl.Name.ToUpper = ctrlName.ToUpper Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' No return value is set; results come back only through the ByRef arguments and pms.less.
    ''' Arguments the caller omits default to 0. Arguments the caller passes keep their incoming
    ''' values when no rung matches.
    ''' </summary>
    Public Function DiscountMasterDistribution_ReturnVal(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_PNo1 As Object, ByRef InvType As Object, Optional ByRef dis As Double = 0, Optional ByRef Dis1 As Double = 0, Optional ByRef dis2 As Double = 0, Optional ByRef dis3 As Double = 0, Optional ByRef RsDis As Double = 0, Optional ByRef disamt As Double = 0)
        ' Any step that raises is skipped and execution continues. For example, a Null in the cash
        ' field cannot be assigned to the Double dis, so dis keeps its previous value while the
        ' later fields are still copied.
        On Error Resume Next
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset, sno As String
        ' Groupname pads or cuts its value to 20 characters. That is why every query trims it
        ' before use.
        Dim companycode As Long, partycode As Long, prodcode As Object, Groupname As New FixedLengthString(20)
        Dim isshowgroup As Boolean, isshowcompany As Boolean
        ' Only pms.less is reset up front. A call that matches nothing leaves it 0 but leaves dis
        ' through disamt untouched.
        pms.less = 0
        Dim idx As Integer = 1

        partycode = P_PCODE
        prodcode = P_PNo1
        ' A DAO table-type Seek needs Index set first. Seek then positions on the first row whose
        ' "product1" key equals prodcode.
        pms.Mytable8.Index = "product1"
        pms.Mytable8.Seek("=", prodcode)

        ' An unknown product ends the call at this point, before any discount query runs.
        If pms.Mytable8.NoMatch = False Then
            companycode = pms.Mytable8.Fields("company").Value
            Groupname.Value = pms.Mytable8.Fields("groupname").Value
        Else
            Exit Function
        End If
        ' Rung 1 matches a row for this exact party and product, with no company or group set.
        ' Blank and Null group names both count as "no group". Like the other rungs, it reads only
        ' the first record returned.
        rs = pms.Db.OpenRecordset("Select discount.* from discount where partycode = " & partycode.ToString.Trim & " And prodcode=" & prodcode.ToString.Trim & " And companycode=0 And (LEN(LTRIM(RTRIM(groupname)))=0 Or Groupname=Null) And FromAmt=0 And ToAmt=0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' On a dynaset, RecordCount may not yet be the full total, but it is above zero whenever
        ' at least one row exists. That is all this existence test needs.
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rung 2 matches party plus the product's group. Single quotes in the group name are
        ' doubled so the text stays a valid SQL literal. For example, O'Neil becomes 'O''Neil'.
        rs = pms.Db.OpenRecordset("Select discount.* from discount where partycode = " & partycode.ToString.Trim & " And groupname='" & Groupname.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And FromAmt=0 And ToAmt=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rung 3 matches party plus the product's company. Rungs 1 to 3 do not filter on
        ' statecode, so a party row with any state value can match them.
        rs = pms.Db.OpenRecordset("select discount.* from discount where partycode = " & partycode.ToString.Trim & " and companycode=" & companycode.ToString.Trim & " and (LEN(LTRIM(RTRIM(groupname)))=0 or Groupname=Null) and prodcode=0 And FromAmt=0 And ToAmt=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rungs 4 to 7 use rows with partycode 0 whose statecode is the party's state. The
        ' subquery finds that state by walking party to district to area to state. This rung is
        ' the product-specific one.
        rs = pms.Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0  and prodcode=" & prodcode.ToString.Trim & " and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And FromAmt=0 And ToAmt=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rung 5 is the state-wide row for the product's group.
        sno = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0  and groupname='" & Groupname.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And FromAmt=0 And ToAmt=0"
        rs = pms.Db.OpenRecordset(sno, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rung 6 is the state-wide row for the product's company.
        rs = pms.Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0 and companycode=" & companycode.ToString.Trim & " and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) and prodcode=0 And FromAmt=0 And ToAmt=0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rung 7 is the state-wide row with no product, company or group set.
        rs = pms.Db.OpenRecordset("select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0 and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or groupname=null) and prodcode=0 And FromAmt=0 And ToAmt=0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rungs 8 to 10 are global rows with no party and statecode 0, for the product, then its
        ' group, then its company.
        rs = pms.Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 And FromAmt=0 And ToAmt=0 and prodcode =" & prodcode.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Global row for the product's group, used when no global product row exists.
        rs = pms.Db.OpenRecordset("select discount.* from discount where partycode = 0 and groupname ='" & Groupname.Value.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0 And FromAmt=0 And ToAmt=0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Global row for the product's company, used when no global group row exists.
        rs = pms.Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode =" & companycode.ToString.Trim & " and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 And FromAmt=0 And ToAmt=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If
        ' Rung 11 is a party-only row, and it needs statecode 0. It is tried after the global
        ' product, group and company rungs. So if party 5 has a party-only row and product 12 has
        ' a global row, an invoice line for party 5 and product 12 takes the product 12 row from
        ' rung 8.
        rs = pms.Db.OpenRecordset("select discount.* from discount where partycode =" & partycode.ToString.Trim & " and companycode =0 and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or GroupName=Null) And Statecode =0 And FromAmt=0 And ToAmt=0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        End If

        ' Rung 12 is the catch-all row, with every key at zero. It applies to any party or product
        ' not matched earlier.
        rs = pms.Db.OpenRecordset("select discount.* from discount where partycode=0 and companycode=0 and prodcode=0 and (LEN(LTRIM(RTRIM(groupname)))=0 or Groupname=Null) And Statecode =0 And FromAmt=0 And ToAmt=0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            pms.less = rs.Fields("lessby").Value
            dis = rs.Fields("cash").Value
            Dis1 = rs.Fields("credit").Value
            dis2 = rs.Fields("credit2").Value
            dis3 = rs.Fields("credit3").Value
            RsDis = rs.Fields("rsdis").Value
            disamt = rs.Fields("disamt").Value
            Exit Function
        Else
        End If
        ' Code below runs only when no rung matched. The Dis1, dis2 and dis3 values it tests are
        ' therefore the caller's incoming values.
        If pms.Mytable328.Fields("threediscount").Value = True Then
        End If
        ' Each branch of these settings checks either returns or falls through to the end. None of
        ' them changes the ByRef arguments or pms.less.
        If pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
            If Dis1 > 0 And dis2 > 0 And dis3 > 0 Then
                Exit Function
            ElseIf Dis1 > 0 And dis2 > 0 Then
                Exit Function
            ElseIf Dis1 > 0 Then

            End If
        Else
            If pms.Mytable328.Fields("MultiDiscount").Value <> 0 Then
                If Dis1 > 0 And dis2 > 0 Then
                    Exit Function
                ElseIf Dis1 = 0 And dis2 > 0 Then
                    Exit Function
                ElseIf Dis1 > 0 Then

                End If
            Else

            End If

        End If
    End Function
End Module
