' Works out the discount for a purchase-return line and pulls a purchase-return grid row back into
' the entry fields for editing. DiscountMasterPurReturn reads the party code from Text51 and the
' product number from the last word of Combo8, then tries the discount table from the most
' specific rule to the most general. PurReturnListAddup takes the selected ListGrid2 row out of
' the running totals, copies its cells into the edit controls and clears the row. It rebuilds
' Combo8 as name plus product number, which is the format DiscountMasterPurReturn parses. Both
' rely on the shared Mytable8 product table and its "product1" index.
Imports Microsoft.VisualBasic.Compatibility
Imports pmsClosing
Imports ELDETRO.mdlPurchase

Partial Module Module15000
    Public Function DiscountMasterPurReturn(frmpur)
        ' With On Error Resume Next, a failed step such as CInt on a non-numeric suffix does not
        ' stop the function; execution carries on with the next statement.
        On Error Resume Next
        Dim PurReturnDiscount As Double
        Dim Myrecset As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim prodname As String = String.Empty
        ' Seek searches on the current index, so the index must be set before the product lookup.
        Mytable8.Index = "product1"
        Dim p1 As Integer
        Dim p3 As Integer
        Dim Param1 As Integer
        Dim propno As Integer
        Dim propname As New VB6.FixedLengthString(20)
        ' less is reset first so that a call that finds no discount row, or exits early, leaves 0
        ' in it rather than the previous line's value.
        less = 0
        prodname = frmpur.Text51.Text
        If prodname = "" Then
            Exit Function
        End If
        ' The trimmed party code from Text51 goes into an Integer and is used as partycode in
        ' every party-specific query below.
        p3 = frmpur.Text51.Text.Trim
        prodname = frmpur.Combo8.Text
        If prodname = "" Then
            Exit Function
        End If
        ' The product number is taken as everything after the last space, e.g. "Soap Bar   1023"
        ' gives p1 = 9, and the substring "1023" gives Param1 = 1023.
        p1 = prodname.LastIndexOf(" ") + 1
        Param1 = CInt(prodname.Substring(p1))

        ' The product record supplies the company code and group name used by the group and
        ' company levels of the search.
        Mytable8.Seek("=", Param1)
        If Mytable8.NoMatch = False Then
            propno = Mytable8.Fields("company").Value
            propname.Value = Mytable8.Fields("groupname").Value
        Else
            ' An unknown product number ends the function without a discount and with less still
            ' 0.
            Exit Function
        End If

        ' First level: a rule for this party and this exact product, with no company and a blank
        ' group name. Each later query is tried only when the one before returns no rows, and the
        ' first match sets less from lessby and returns.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode = " & p3.ToString.Trim & " and prodcode=" & Param1.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim ttpdate As Integer
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If
        ' Second level: this party and the product's group. Single quotes in the group name are
        ' doubled so the name stays a valid SQL string literal.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode = " & p3.ToString.Trim & " and groupname='" & Replace(propname.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If

        ' Third level: this party and the product's company, with no product and no group.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode = " & p3.ToString.Trim & " and companycode=" & propno.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If


        ' From here partycode = 0 marks rules for all parties, tried in the same order: product
        ' first.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & Param1.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If
        ' All parties, matching on the product's group.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode = 0 and groupname ='" & Replace(propname.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If
        ' All parties, matching on the product's company.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode = 0 and companycode =" & propno.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If
        ' This party with no product, group or company, a party-wide rule tried only after every
        ' product, group and company rule has failed.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode =" & p3.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If
        ' Last level: the global default row with every key zero or blank. If this also returns
        ' nothing, the function ends without setting its return value.
        Myrecset = Db.OpenRecordset("select discount.cash,discount.credit,discount.lessby from discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Myrecset.RecordCount > 0 Then
            If ttpdate = 2 Then
                PurReturnDiscount = Val(Myrecset.Fields("cash").Value.ToString)
            End If
            If ttpdate = 1 Then
                PurReturnDiscount = Val(Myrecset.Fields("credit").Value.ToString)
            End If
            less = Myrecset.Fields("lessby").Value
            DiscountMasterPurReturn = PurReturnDiscount
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Takes the selected return line out of the grid so it can be edited again. It reverses its
    ''' effect on the totals, loads its cells into the entry controls, blanks the row and, in Modify
    ''' mode, marks it as deleted.
    ''' </summary>
    Public Sub PurReturnListAddup(frmpur As Form2)
        On Error Resume Next

        Dim prodname As String = String.Empty
        Dim p1 As Integer
        Dim p2 As Integer
        Dim prodname1 As String = String.Empty
        Dim col As Integer
        Mytable8.Index = "product1"
        ' Text67 holds the line count; with no lines there is nothing to take back.
        If frmpur.Text67.Text > 0 Then

            Dim Row As Integer
            Row = frmpur.ListGrid2.Row
            If frmpur.ListGrid2.TextMatrix(Row, 0).Trim.Length > 0 Then
                ' The line count drops by one and the row's amounts in columns 9, 15 and 17 are
                ' subtracted from Text79, Text70 and Text78. Text666 is then recomputed as Text79
                ' + Text70 − Text78, e.g. 1000 + 50 − 20 = 1030.
                frmpur.Text67.Text = Val(frmpur.Text67.Text) - 1
                frmpur.Text79.Text = Val(frmpur.Text79.Text) - frmpur.ListGrid2.TextMatrix(Row, 9)
                frmpur.Text70.Text = Val(frmpur.Text70.Text) - frmpur.ListGrid2.TextMatrix(Row, 15)
                frmpur.Text78.Text = Val(frmpur.Text78.Text) - Val(frmpur.ListGrid2.TextMatrix(Row, 17))
                frmpur.Text666.Text = Val(frmpur.Text79.Text) + Val(frmpur.Text70.Text) - Val(frmpur.Text78.Text)
                prodname1 = frmpur.ListGrid2.TextMatrix(Row, 1)
                If prodname1 = "" Then
                    Exit Sub
                End If
                p2 = prodname1.LastIndexOf(" ") + 1
                ' The product number is the last space-separated word of column 1, read the same
                ' way DiscountMasterPurReturn reads Combo8.
                p1 = CInt(prodname1.Substring(p2))
                Mytable8.Seek("=", p1)

                If Mytable8.NoMatch = False Then
                    ' Combo8 is rebuilt as name, three spaces and pno1, so the trailing number can
                    ' be parsed again later. If the seek fails, prodname stays empty and Combo8 is
                    ' cleared.
                    prodname = Mytable8.Fields("pname").Value & "   " & Mytable8.Fields("pno1").Value.ToString.Trim
                End If
                frmpur.Combo13.Text = frmpur.ListGrid2.TextMatrix(Row, 0)
                frmpur.Combo8.Text = prodname
                frmpur.Text71.Text = frmpur.ListGrid2.TextMatrix(Row, 2)
                frmpur.Text81.Text = frmpur.ListGrid2.TextMatrix(Row, 3)
                ' Quantity-type cells 4 and 5 pass through Val, so a blank or non-numeric cell
                ' loads as 0.
                frmpur.Text74.Text = Val(frmpur.ListGrid2.TextMatrix(Row, 4))
                frmpur.Text84.Text = Val(frmpur.ListGrid2.TextMatrix(Row, 5))
                frmpur.Text77.Text = frmpur.ListGrid2.TextMatrix(Row, 6)
                frmpur.Text76.Text = frmpur.ListGrid2.TextMatrix(Row, 7)
                frmpur.Text72.Text = frmpur.ListGrid2.TextMatrix(Row, 8)
                frmpur.Text68.Text = frmpur.ListGrid2.TextMatrix(Row, 9)
                frmpur.Text75.Text = frmpur.ListGrid2.TextMatrix(Row, 10)
                frmpur.MaskEdBox1.Text = frmpur.ListGrid2.TextMatrix(Row, 11)
                frmpur.Combo11.Text = frmpur.ListGrid2.TextMatrix(Row, 12)
                frmpur.Text82.Text = frmpur.ListGrid2.TextMatrix(Row, 13)
                frmpur.Combo15.Text = frmpur.ListGrid2.TextMatrix(Row, 14)
                frmpur.Text69.Text = frmpur.ListGrid2.TextMatrix(Row, 15)
                frmpur.Text83.Text = frmpur.ListGrid2.TextMatrix(Row, 16)
                frmpur.Text73.Text = frmpur.ListGrid2.TextMatrix(Row, 17)
                ' Text85 keeps the grid row index so the edited line can be linked back to the
                ' same row.
                frmpur.Text85.Text = Row.ToString
                frmpur.txtProdPosReturn.Text = frmpur.ListGrid2.TextMatrix(Row, 18)
                ' Column 18 holds the product's position, which is used to remove this line's tax
                ' entries from the return tax detail.
                pmsSetTaxDetails_Remove_Account(frmpur.pmsFrmTaxDetail_PURRET, frmpur.txtProdPosReturn.Text)
                '' multiunit add in list
                If sectorId = 5 Or frmpur.useMultiUnit = 1 Then
                    Dim objMulti As New pmsClsMultiUnit_UC

                    objMulti.dmAddUpMultiUnitList(frmpur.PmsUCMultiUnit2, frmpur.Text74, frmpur.dtMUnitPUR_F5, p1, frmpur.txtProdPosReturn.Text, frmpur.Text71.Text, frmpur.lblUnitf5.Text, frmpur.txtStripBoxLocation, False, frmpur.Text83.Text, False, frmpur.Text84.Name, frmpur.Text81.Name, frmpur.Text74.Name, frmpur.txtMUnitShow)
                End If
                For col = 0 To frmpur.ListGrid2.Cols - 1
                    ' Columns 18 and 19 survive the clear. Column 18 keeps the position and column
                    ' 19 keeps the row status flag.
                    If col = 18 Or col = 19 Then Continue For
                    frmpur.ListGrid2.TextMatrix(Row, col) = ""
                Next
                If frmpur.Command2.Text = "&Modify" Then
                    ' While modifying a saved document, a row whose status is blank or "M" is
                    ' flagged "D" so it is treated as deleted. Any other status is left unchanged.
                    If frmpur.ListGrid2.TextMatrix(Row, 19).ToString.Trim = "" Or frmpur.ListGrid2.TextMatrix(Row, 19).ToString.Trim = "M" Then
                        frmpur.ListGrid2.TextMatrix(Row, 19) = "D"
                    End If
                End If
                ' Quantity totals are recalculated from the grid after the row is blanked, so the
                ' removed line no longer counts.
                Call DM_PURCHASE_TotalQtyCalList_Grid(3, frmpur.lblQtyDesc, frmpur.MSHFlexItemList, frmpur.ListGrid2)
                frmpur.Combo13.Focus()
            End If

        End If
    End Sub

End Module
