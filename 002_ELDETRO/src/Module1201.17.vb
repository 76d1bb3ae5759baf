' Finds the discount rule for the party and product chosen on a form, returns its rate, and stores
' the rule's lessby value in pms.less. The product code is parsed from the end of the combo text.
' The product's company and group are then read from pms.Mytable8 with an indexed seek. Eight
' queries on the discount table run from most to least specific, and the first one that returns a
' row supplies the values.
Imports ADODB
Imports Microsoft.Office.Interop.Word

Imports Newtonsoft.Json
Imports PMSWNET.InventoryModule
Imports PMSWNET.CassetteModule
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module Module1201
    Public Function DiscountMasterTinReturn(ByRef frmTIN As Object) As Object
        ' With Resume Next, a failing step such as a missing field or a Null value is skipped and
        ' execution continues, so the result can be partly set rather than raising an error.
        On Error Resume Next
        Dim F As DAO.Recordset
        Dim I As Integer
        Dim Discts As String = String.Empty
        ' The index must be chosen before the Seek on this table, since a DAO Seek matches against
        ' the current index.
        pms.Mytable8.Index = "product1"
        Dim valueto As Double
        Dim FoundAt As Integer
        Dim CompanyCode, ProductCode, PartyCode As Integer
        Dim GroupName As String = String.Empty
        ' Resetting here means an early exit or a call with no matching rule leaves pms.less at 0
        ' instead of a value from an earlier call.
        pms.less = 0
        PartyCode = Val(frmTIN.Text52.Text)
        Discts = frmTIN.Combo8.Text
        If Discts = "" Then Exit Function
        ' The product code is taken as the text after the last space, so "Blue Pen 145" gives
        ' FoundAt 9 and "145". With no space, LastIndexOf gives -1 and FoundAt 0, so Val reads the
        ' whole text; non-numeric text yields 0.
        FoundAt = Discts.LastIndexOf(" ") + 1
        ProductCode = Val(Discts.Substring(FoundAt))
        pms.Mytable8.Seek("=", ProductCode)
        ' If the product is not in the table, the function returns Nothing without querying any
        ' discounts.
        If pms.Mytable8.NoMatch = False Then
            CompanyCode = pms.Mytable8.Fields("company").Value
            GroupName = pms.Mytable8.Fields("groupname").Value
        Else
            Exit Function
        End If
        ' First tier: a rule for this party and this exact product, with no company or group set.
        ' A blank group counts as empty after trimming.
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and prodcode=" & ProductCode.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If


            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            ' The jump ends the search, so the first tier that matches wins and later tiers are
            ' never tried.
            GoTo 1
        End If
        ' Second tier: this party and the product's group. Single quotes are doubled so a group
        ' such as O'Neil stays a valid SQL literal.
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and groupname='" & GroupName.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If
            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        End If
        ' Third tier: this party and the product's company.
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode = " & PartyCode.ToString.Trim & " and companycode=" & CompanyCode.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If

            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        End If
        ' Tiers four to six repeat product, group and company with partycode 0, the rules that
        ' apply to any party.
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & ProductCode.ToString.Trim, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If
            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        End If
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode = 0 and groupname ='" & GroupName.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If
            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        End If
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode = 0 and companycode =" & CompanyCode.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If
            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        End If
        ' Seventh tier: a party-wide rule with no product, group or company.
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode =" & PartyCode.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", DAO.RecordsetTypeEnum.dbOpenDynaset)

        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If

            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        End If
        ' Last tier: the global default with all codes zero.
        F = pms.Db.OpenRecordset("select discount.* from discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", DAO.RecordsetTypeEnum.dbOpenDynaset)

        If F.RecordCount > 0 Then
            If I = 2 Then
                valueto = F.Fields("cash").Value
            End If

            If I = 1 Then
                valueto = F.Fields("credit").Value
            End If

            pms.less = F.Fields("lessby").Value
            DiscountMasterTinReturn = valueto
            GoTo 1
        Else
            ' When no tier matches, the return value stays Nothing and pms.less stays 0.
            F = Nothing
            FoundAt = Nothing
            Discts = Nothing
            valueto = Nothing
            CompanyCode = Nothing
            ProductCode = Nothing
            PartyCode = Nothing

        End If
1:
    End Function

End Module
