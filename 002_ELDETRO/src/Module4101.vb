' Fills values on the replacement-in form from stock and discount data. One routine derives a rate
' from a product's sale rate and MRP, scaled by the entered quantity. The other picks a credit
' value from the discount table for the chosen party and product. Both take the form as a
' late-bound Object and read its TextPrd, Text21 and TextParty controls by name, so the form must
' expose those members. Both run under On Error Resume Next, so a failing statement does not stop
' the routine and execution carries on at the next line.
Imports ELDETRO.pms
Imports pmsServices
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports PmsCalendar

Partial Module Module4101
    Public pmsessgballReplacein As New pmsEssGbNetAll
    '/////////////////////////FUNCTION FILL MRP RATE WHICH ON SALERATE//////////
    Public Sub MrpToOtherRateReplaceIn(ByVal Form4101 As Object)
        On Error Resume Next
        Dim tblFillMrpRate As New DataTable
        Dim lngprdcode, lngcmpcode As Integer
        Dim sFillMrpRate As String = String.Empty
        Dim dblreplvrate, dbltqty, rate1 As Double
        dbltqty = 0
        rate1 = 0
        dblreplvrate = 0
        sFillMrpRate = Form4101.TextPrd.Text
        If sFillMrpRate = "" Then
            MsgBox("Product Name Is Required.", vbInformation, "Replacement In")
            Exit Sub
        End If
        ' The product code comes from TextPrd.Tag here, whereas DiscountMasterReplaceIn reads it
        ' from TextPrd.AccessibleDescription.
        lngprdcode = Val(Form4101.TextPrd.Tag)
        dbltqty = Val(Form4101.Text21.Text)
        If dbltqty = 0 Then Exit Sub
        Dim strGetStockQry As String = String.Empty
        ' Stock rows for the product come back with the highest pno2 first, so the first row with
        ' both a positive MRP and a positive sale rate decides the result.
        strGetStockQry = "select stock.*  from stock where pno1 = " & LTrim(RTrim(Str(lngprdcode))) & " order by pno2 desc"
        tblFillMrpRate = pmsFillDataTable(strGetStockQry, ADOStrcnn)
        For Each row As DataRow In tblFillMrpRate.Rows
            Dim rowmrp As Double = 0
            rowmrp = Val(row("mrp").ToString)
            If rowmrp > 0 Then
                Dim dblraterow As Double = 0
                dblraterow = Val(row("salerate").ToString)
                ' The rate1 = 0 guard keeps the first qualifying row. Because quantity is nonzero
                ' and sale rate is positive, rate1 becomes nonzero and later rows are skipped. For
                ' example, sale rate 80, MRP 100 and quantity 5 give 80 * 5 / 100 = 4.
                If dblraterow > 0 And rate1 = 0 Then
                    rate1 = ((Val(row("salerate").ToString)) * dbltqty) / row("mrp")
                End If
            End If
        Next
        ' This is written even when no row qualified, in which case Text10 gets a rate1 of 0
        ' passed through pms.DecimalUpto24Num.
        Form4101.Text10.Text = pms.DecimalUpto24Num(rate1)
        tblFillMrpRate.Dispose()
        tblFillMrpRate = Nothing
        lngprdcode = 0
        lngcmpcode = 0
        sFillMrpRate = Nothing
        dblreplvrate = 0
        dbltqty = 0
        rate1 = 0
        strGetStockQry = Nothing
        Exit Sub
    End Sub
    'DISCOUNT FILE GENATE PARTY1,STATE2,CSTATE3,CPARTY4,CSTATECPARTY5,SPECIAL6
    'NEW FIELDS ADDED DURING REGISTRATION   STATE PRODUCT COMPANY CREDIT    

    Public Function DiscountMasterReplaceIn(ByVal asFrm As Object)
        ' Returns the credit column of the best-matching discount row. It returns 0 when the party
        ' or product text is blank, either lookup finds no row, the discount table is empty, the
        ' product's NODISCOUNT value is above zero, or no discount row matches. The Function
        ' declares no return type, so callers receive an Object.
        On Error Resume Next
        Dim strDiscount, GroupName As String
        Dim PartyN, COMPN As Long
        Dim PRODN As Object
        Dim STATEN As Integer
        Dim DistNO As Integer
        If asFrm.TextParty.Text.trim = "" Then
            DiscountMasterReplaceIn = 0
            Exit Function
        End If

        ' Loads the whole discount table once, so every later match is a filter on this in-memory
        ' copy rather than another query.
        strDiscount = "Select * from discount"
        Dim tblDiscount As New DataTable
        tblDiscount = pmsFillDataTable(strDiscount, ADOStrcnn)
        If tblDiscount.Rows.Count = 0 Then
            tblDiscount.Dispose()
            Return 0
        End If
        PartyN = Val(asFrm.TextParty.AccessibleDescription)
        Dim tblPartyNew As New DataTable
        ' The party's district is read from PartyTableAll, matched on pcode, so the state can be
        ' found further down.
        tblPartyNew = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & Val(asFrm.TextParty.AccessibleDescription).ToString, "")
        If tblPartyNew.Rows.Count = 0 Then
            tblPartyNew.Dispose()
            Return 0
        End If
        DistNO = Val(tblPartyNew.Rows(0)("partydistrict").ToString)
        tblPartyNew.Dispose()

        If asFrm.TextPrd.Text.trim = "" Then
            DiscountMasterReplaceIn = 0
            Exit Function
        End If

        PRODN = Val(asFrm.TextPrd.AccessibleDescription)
        Dim tblProduct As New DataTable
        tblProduct = pmsReturnDataFromDatatable(Product, "pno1=" & PRODN.ToString, "")
        If tblProduct.Rows.Count = 0 Then
            tblProduct.Dispose()
            Return 0
        End If
        ' A product with NODISCOUNT above zero skips all matching and returns 0.
        If tblProduct.Rows(0)("NODISCOUNT") > 0 Then
            DiscountMasterReplaceIn = 0
            Exit Function
        End If
        COMPN = CLng(tblProduct.Rows(0)("company"))
        GroupName = tblProduct.Rows(0)("groupname")
        tblProduct.Dispose()
        'STATE NO
        Dim tblState As New DataTable
        ' Walks from district to area to state. When the district yields no row, STATEN stays 0,
        ' so the state tier below matches rows whose statecode is 0, which are the same rows the
        ' all-party tier checks.
        strDiscount = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano) " & _
                         " where district.districtno=" & DistNO.ToString
        tblState = pmsFillDataTable(strDiscount, ADOStrcnn)

        STATEN = 0
        If tblState.Rows.Count > 0 Then
            STATEN = CInt(tblState.Rows(0)("stateno"))
        End If
        tblState.Dispose()

        Dim dsResult1 As New DataTable
        dsResult1.Clear()
        ' Twelve filters run from most to least specific, and the first that returns any row wins.
        ' First come party rows for the product, the group, the company, or the party alone. Next
        ' come state rows with partycode 0 in the same four forms, then rows with partycode and
        ' statecode both 0 in the same four forms. Each filter requires the keys it does not use
        ' to be 0 or an empty group name. For example, if party 12 has no row for product 345 but
        ' has one for that product's group, the second filter returns that row.
        dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode=" & PartyN.ToString & " And prodcode=" & PRODN.ToString.Trim & " And companycode=0 And len(trim(groupname))=0", "")
        If Not dsResult1.Rows.Count > 0 Then
            dsResult1.Dispose()
            dsResult1 = New DataTable
            dsResult1.Clear()
            ' Single quotes in the group name are doubled so the name stays inside the quoted
            ' literal of the filter expression.
            dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode = " & PartyN.ToString.Trim & " And groupname ='" & GroupName.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0", "")
            If Not dsResult1.Rows.Count > 0 Then
                dsResult1.Dispose()
                dsResult1 = New DataTable
                dsResult1.Clear()
                dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode = " & PartyN.ToString.Trim & " and companycode=" & COMPN.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0", "")
                If Not dsResult1.Rows.Count > 0 Then
                    dsResult1.Dispose()
                    dsResult1 = New DataTable
                    dsResult1.Clear()
                    ' This is the only party-level filter that also requires statecode 0. The
                    ' three before it accept a party row whatever its statecode.
                    dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode =" & PartyN.ToString.Trim & " And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0", "")
                    If Not dsResult1.Rows.Count > 0 Then
                        dsResult1.Dispose()
                        dsResult1 = New DataTable
                        dsResult1.Clear()
                        '------------------------------SAME TO STATE NO 2--------

                        dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "statecode=" & STATEN.ToString & " and partycode = 0 " & _
                                                               " And prodcode=" & PRODN.ToString.Trim & " And companycode=0 And LEN(TRIM(groupname))=0", "")
                        If Not dsResult1.Rows.Count > 0 Then
                            dsResult1.Dispose()
                            dsResult1 = New DataTable
                            dsResult1.Clear()
                            dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "statecode=" & STATEN.ToString & " and partycode = 0 " & _
                                                                   " And groupname='" & GroupName.ToString.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0", "")
                            If Not dsResult1.Rows.Count > 0 Then
                                dsResult1.Dispose()
                                dsResult1 = New DataTable
                                dsResult1.Clear()
                                dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "statecode=" & STATEN.ToString & " and partycode = 0 and companycode=" & COMPN.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0", "")
                                If Not dsResult1.Rows.Count > 0 Then
                                    dsResult1.Dispose()
                                    dsResult1 = New DataTable
                                    dsResult1.Clear()
                                    dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "statecode=" & STATEN.ToString & " and partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0", "")
                                    If Not dsResult1.Rows.Count > 0 Then

                                        '-------------------------------------------------END---------
                                        '------ALL PARTY----state=no--------
                                        dsResult1.Dispose()
                                        dsResult1 = New DataTable
                                        dsResult1.Clear()
                                        dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" & PRODN.ToString.Trim, "")
                                        If Not dsResult1.Rows.Count > 0 Then
                                            dsResult1.Dispose()
                                            dsResult1 = New DataTable
                                            dsResult1.Clear()
                                            dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode = 0 and groupname ='" & GroupName.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0", "")
                                            If Not dsResult1.Rows.Count > 0 Then
                                                dsResult1.Dispose()
                                                dsResult1 = New DataTable
                                                dsResult1.Clear()
                                                dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode = 0 and companycode =" & COMPN.ToString.Trim & " and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
                                                If Not dsResult1.Rows.Count > 0 Then
                                                    '----------HAVE WE LEFT???????----ALL THAT NO GROUPNAME,ALL COMPANY,ALL PRODUCT AND ALL STATE NO######
                                                    dsResult1.Dispose()
                                                    dsResult1 = New DataTable
                                                    dsResult1.Clear()
                                                    ' The row with every key at zero acts as the default
                                                    ' discount for any party and product.
                                                    dsResult1 = pmsReturnDataFromDatatable(tblDiscount, "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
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
        ' dsResult1 holds the result of the last filter tried, so an empty result here means not
        ' even the all-zero row exists.
        If dsResult1.Rows.Count = 0 Then
            Return 0
        End If
        Dim NPR As Double = 0
        ' Val turns a blank or non-numeric credit into 0. When several rows match the winning
        ' filter, only the first is read.
        NPR = Val(dsResult1.Rows(0)("credit").ToString)
        dsResult1.Dispose()
        tblDiscount.Dispose()
        Return NPR
    End Function

End Module
