' Converts two-part discounts into separate discount1/discount2 percentages and amounts, for
' sale-side and purchase-side document tables. Each detail line holds its pair as text such as
' "10+5" in its batchtoprint column. It also supplies two keystroke filters for invoice entry. The
' conversion runs once per section: a parameter2 flag named after the section is checked first and
' written last, so later calls skip finished sections. For each section it picks the detail,
' header and plan tables, makes sure two default plan rows exist, rewrites the matching detail
' lines, then stamps the affected headers with the plan matching the calculation used, all through
' the shared G_Con connection.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Module Sk_Mod_Req_Globalfunction


    Public Sub setMultiDiscountToDiscount()
        ' With On Error Resume Next a failing query or conversion skips only that statement and
        ' the loop carries on, and the completion flag at the end of each section is still
        ' written.
        On Error Resume Next

        Dim sectionname As String
        Dim sectionList As String
        Dim i As Short
        Dim cntrecord As Short
        Dim rs As Recordset
        rs = New Recordset
        Dim CaptionMsg As String
        Dim strSql As String
        Dim SectionArray() As String
        Dim cnt1 As Double
        Dim DistcountApplied As Integer
        Dim inttotrec As Integer
        Dim inttotupdrec As Integer
        Dim Strreason As String
        Dim StrBatchtoprint As String
        Dim SalePlanDiscountname1 As String
        Dim SalePlanDiscountname2 As String
        Dim MainTableName As String
        Dim DetailTableName As String
        Dim DelimPos As Integer
        Dim intsimpsectinv As Integer
        Dim UsesimpleDiscount As Short
        Dim tblpartycontrol As String
        Dim Salelist As String
        Dim multidiscountapp As Array
        Dim i1 As Array
        Dim RATES As Double
        Dim RATEQty As Double
        Dim RATEAMT As Double
        Dim Disc1Rate As Double
        Dim Disc2Rate As Double
        Dim strprd() As String
        Dim StrMultiDisc As String
        Dim rsrate As Recordset
        Dim initrec As Integer
        Dim StrQueryPurDisc As String ''SPC-1186

        ' Runs only when the MultiDiscount parameter is 1 or -1; any other value leaves every
        ' table untouched.
        If Not (GetParameterDataTable("MultiDiscount", False, 0) = 1 Or GetParameterDataTable("MultiDiscount", False, 0) = -1) Then
            Exit Sub
        End If

        CaptionMsg = ""
        Dim cntDoc As Integer = 0
        ' Sections are processed in this order; each name selects its tables in the If chain below
        ' and forms its own completion flag, e.g. SALE uses sale_md_imp.
        sectionList = "SALE,TOUT,PACK,PUR,TIN,CHAL"
        strSql = ""

        SectionArray = VB.Split(sectionList, ",") 'Break the string by comma

        For i = LBound(SectionArray) To UBound(SectionArray)
            sectionname = SectionArray(i)
            '2014-08-05

            strSql = "Select * from parameter2 where lcase(fieldname1)='" & LCase(sectionname) & "_md_imp'"
            ' A parameter2 row named <section>_md_imp whose fieldvalue1 is 1 marks the section as
            ' already converted, so it is skipped.
            rs = New ADODB.Recordset
            rs.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cntrecord = CShort(rs.RecordCount)
            If cntrecord > 0 Then
                If rs("fieldvalue1").Value = 1 Then
                    rs.Close()
                    Continue For
                End If
            End If

            rs.Close()
            '2014-08-05
            rs = New Recordset
            ' SALE, TOUT and PACK use mode 1: lines keyed by invno, priced from RATE and quantity,
            ' plans in saleplan. PUR, TIN and CHAL use mode 2: keyed by sno, priced from
            ' purchaserate and qtybilled, plans in purchaseplan.
            If sectionname = "SALE" Then
                DetailTableName = "saledetail"
                MainTableName = "sale"
                UsesimpleDiscount = 1
                SalePlanDiscountname1 = "DEF_1_SALEPLAN"
                SalePlanDiscountname2 = "DEF_2_SALEPLAN"
                tblpartycontrol = "saleplan"
            ElseIf sectionname = "TOUT" Then
                DetailTableName = "transferoutdetail"
                MainTableName = "transferout"
                UsesimpleDiscount = 1
                SalePlanDiscountname1 = "DEF_1_SALEPLAN"
                SalePlanDiscountname2 = "DEF_2_SALEPLAN"
                tblpartycontrol = "saleplan"
            ElseIf sectionname = "PACK" Then
                DetailTableName = "packdetail"
                MainTableName = "pack"
                UsesimpleDiscount = 1
                SalePlanDiscountname1 = "DEF_1_SALEPLAN"
                SalePlanDiscountname2 = "DEF_2_SALEPLAN"
                tblpartycontrol = "saleplan"
            ElseIf sectionname = "QUOT" Then
                DetailTableName = "QuotationDetail"
                MainTableName = "Quotation"
                UsesimpleDiscount = 1
                SalePlanDiscountname1 = "DEF_1_SALEPLAN"
                SalePlanDiscountname2 = "DEF_2_SALEPLAN"
                tblpartycontrol = "saleplan"
            ElseIf sectionname = "PUR" Then
                DetailTableName = "purchasedetail"
                MainTableName = "purchase"
                UsesimpleDiscount = 2
                SalePlanDiscountname1 = "DEF_1_PURPLAN"
                SalePlanDiscountname2 = "DEF_2_PURPLAN"
                tblpartycontrol = "purchaseplan"
            ElseIf sectionname = "TIN" Then
                DetailTableName = "transferindetail"
                MainTableName = "transferin"
                UsesimpleDiscount = 2
                SalePlanDiscountname1 = "DEF_1_PURPLAN"
                SalePlanDiscountname2 = "DEF_2_PURPLAN"
                tblpartycontrol = "purchaseplan"
            ElseIf sectionname = "CHAL" Then
                DetailTableName = "challandetail"
                MainTableName = "challan"
                UsesimpleDiscount = 2
                SalePlanDiscountname1 = "DEF_1_PURPLAN"
                SalePlanDiscountname2 = "DEF_2_PURPLAN"
                tblpartycontrol = "purchaseplan"
            End If

            rs = New Recordset
            ' Creates the DEF_1 plan (Disc1=1, Disc2=2, Discplan=1) when no row has that
            ' upper-cased name; the Else branch covers a count query that returns no row at all.
            strSql = "select count(*) as tot from " & tblpartycontrol & " where ucase([name])='" & SalePlanDiscountname1 & "'"
            rs.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rs.RecordCount > 0 Then
                If VB.UCase(rs("tot").Value) = 0 Then
                    strSql = "insert into " & tblpartycontrol & " ([name],Disc1,Disc2,Discplan)values('" & SalePlanDiscountname1 & "',1,2,1)"
                    G_Con.Execute(strSql)
                End If
            Else
                strSql = "insert into " & tblpartycontrol & " ([name],Disc1,Disc2,Discplan)values('" & SalePlanDiscountname1 & "',1,2,1)"
                G_Con.Execute(strSql)
            End If
            rs.Close()
            '19apr2011***
            rs = New Recordset
            ' The DEF_2 plan is created the same way but with Disc2=1. Headers are later pointed
            ' at DEF_2 when both discounts are taken on the base rate, and at DEF_1 when the
            ' second is cascaded.
            strSql = "select count(*) as tot from " & tblpartycontrol & " where ucase([name])='" & SalePlanDiscountname2 & "'"
            rs.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rs.RecordCount > 0 Then
                If VB.UCase(rs("tot").Value) = 0 Then
                    strSql = "insert into  " & tblpartycontrol & "  ([name],Disc1,Disc2,Discplan)values('" & SalePlanDiscountname2 & "',1,1,1)"
                    G_Con.Execute(strSql)
                End If
            Else
                strSql = "insert into  " & tblpartycontrol & "  ([name],Disc1,Disc2,Discplan)values('" & SalePlanDiscountname2 & "',1,1,1)"
                G_Con.Execute(strSql)
            End If
            rs.Close()
            '19apr2011***
            Dim StrInvsnoname As String


            '1st Discount Rate Calculation and Updation

            intsimpsectinv = 0

            ' intsimpsectinv = 1 selects the independent calculation (both percentages on the base
            ' rate), 0 the cascaded one. Sale-side reads it from the usesimplediscount parameter;
            ' purchase-side sets it only when purdisconbaserate is -1.
            If UsesimpleDiscount = 1 Then
                'Simple Discount Calculation
                Dim DsParameter As DataRow()
                DsParameter = GetParameter2DataTable("fieldname1='usesimplediscount'", False, 0, False)
                If DsParameter.Length > 0 Then
                    intsimpsectinv = CShort(DsParameter(0)("fieldvalue1").ToString)
                End If

            ElseIf UsesimpleDiscount = 2 Then
                'Purchase
                Dim DsParameter As DataRow()
                DsParameter = GetParameter2DataTable("fieldname1='purdisconbaserate'", False, 0, False)
                If DsParameter.Length > 0 Then
                    If CDbl(DsParameter(0)("fieldvalue1").ToString) = -1 Then
                        intsimpsectinv = 1
                    End If
                End If

            End If
            cntrecord = 0
            rs = New Recordset
            '--SPC-2578
            '28jan2022
            strSql = "Select * from " & DetailTableName & " where discount1+discount2+discount3+discount4=0 and ltrim(rtrim(batchtoprint)) <>'' or ltrim(rtrim(batchtoprint))<>'0+0' and instr(batchtoprint,'+')>0 and ltrim(rtrim(batchtoprint))<>'0+0'"
            '28jan2022
            '--SPC-2578
            If strSql = "" Then
                Exit Sub
            End If

            ' AND binds tighter than OR in the query above. A line is therefore picked either when
            ' all four discounts are zero and batchtoprint is non-blank, or when batchtoprint
            ' contains a plus sign and is not 0+0.
            rs.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cntrecord = CShort(rs.RecordCount)
            Dim inttotification As Integer
            inttotification = 0
            If cntrecord > 0 Then
                Strreason = ""

                While Not rs.EOF
                    '*************Updation code section
                    If Strreason = "" Then
                        If UsesimpleDiscount = 1 Then
                            Strreason = "'" & Replace(rs("invno").Value & "", "'", "''") & "'"
                        Else
                            Strreason = "'" & Replace(rs("sno").Value & "", "'", "''") & "'"
                        End If
                    Else
                        If UsesimpleDiscount = 1 Then
                            If InStr(Strreason, "'" & Replace(rs("invno").Value & "", "'", "''")) = 0 Then
                                Strreason = Strreason & ",'" & Replace(rs("invno").Value & "", "'", "''") & "'"
                            End If
                        Else
                            If InStr(Strreason, "'" & Replace(rs("sno").Value & "", "'", "''")) = 0 Then
                                Strreason = Strreason & ",'" & Replace(rs("sno").Value & "", "'", "''") & "'"
                            End If
                        End If
                    End If

                    StrBatchtoprint = ""
                    StrBatchtoprint = rs("batchtoprint").Value
                    ' Splits e.g. "10+5" into the two percentages; Val reads only the leading
                    ' number, so a blank or non-numeric part gives 0.
                    strprd = VB.Split(StrBatchtoprint, "+")

                    Disc1Rate = 0
                    Disc2Rate = 0
                    RATEQty = 0
                    RATEAMT = 0

                    Disc1Rate = CDbl(Val(strprd(0)))
                    Disc2Rate = CDbl(Val(strprd(1)))

                    ' Example with rate 200 and "10+5": the independent branch gives 20.00 and
                    ' 10.00, while the cascaded branch gives 20.00 and then 5% of the remaining
                    ' 180, which is 9.00. Each step is rounded to two decimals by the format
                    ' string before being read back as a number.
                    If UsesimpleDiscount = 1 Then
                        If intsimpsectinv = 1 Then
                            RATEQty = CDbl(Format(rs("RATE").Value * Disc1Rate / 100, "######0.00"))
                            RATEAMT = CDbl(Format(rs("RATE").Value * Disc2Rate / 100, "######0.00"))
                            StrMultiDisc = SalePlanDiscountname2
                        Else
                            RATEQty = Val(Format(rs("RATE").Value * Disc1Rate / 100, "######0.00"))
                            RATEAMT = rs("RATE").Value - Val(Format(rs("RATE").Value * Disc1Rate / 100, "######0.00"))
                            RATEAMT = CDbl(Format(RATEAMT * Disc2Rate / 100, "######0.00"))
                            StrMultiDisc = SalePlanDiscountname1
                        End If
                    Else
                        If intsimpsectinv = 1 Then
                            RATEQty = CDbl(Format(rs("purchaserate").Value * Disc1Rate / 100, "######0.00"))
                            RATEAMT = CDbl(Format(rs("purchaserate").Value * Disc2Rate / 100, "######0.00"))
                            StrMultiDisc = SalePlanDiscountname2
                        Else
                            RATEQty = CDbl(Format(rs("purchaserate").Value * Disc1Rate / 100, "######0.00"))
                            RATEAMT = rs("purchaserate").Value - Val(Format(rs("purchaserate").Value * Disc1Rate / 100, "######0.00"))
                            RATEAMT = CDbl(Format(RATEAMT * Disc2Rate / 100, "######0.00"))
                            StrMultiDisc = SalePlanDiscountname1
                        End If
                    End If

                    ' Per-unit amounts become line amounts; with quantity 3 the cascaded example
                    ' yields 60 and 27.
                    If UsesimpleDiscount = 1 Then
                        RATEQty = RATEQty * rs("quantity").Value
                        RATEAMT = RATEAMT * rs("quantity").Value
                    Else
                        RATEQty = RATEQty * rs("qtybilled").Value
                        RATEAMT = RATEAMT * rs("qtybilled").Value
                    End If
                    Dim StrProductpos As String
                    ' Str puts a leading space before non-negative numbers, hence the trims; the
                    ' text is spliced into the WHERE clause unquoted, and the word Null marks the
                    ' missing case.
                    If IsDBNull(rs("productpos").Value) Then
                        StrProductpos = "Null"
                    Else
                        StrProductpos = LTrim(RTrim(Str(rs("productpos").Value)))
                    End If
                    '************Update query
                    If Not IsDBNull(rs("productpos").Value) Then
                        strSql = "Update " & DetailTableName & " set batchtoprint='', discount1=" & Disc1Rate & ", discount2=" & Disc2Rate & ", discount1Amt=" & RATEQty & ", discount2Amt=" & RATEAMT & " where " & VB.IIf(UsesimpleDiscount = 1, "invno", "sno") & "='" & Replace(rs(VB.IIf(UsesimpleDiscount = 1, "invno", "sno")).Value & "", "'", "''") & "' and BatchNo='" & Replace(rs("batchno").Value & "", "'", "''") & "' and pno1=" & rs("pno1").Value & " and productpos=" & StrProductpos & " AND batchtoprint='" & Replace(rs("batchtoprint").Value & "", "'", "''") & "'" & " and " & VB.IIf(UsesimpleDiscount = 1, "discount", "discountamount") & "=" & rs(VB.IIf(UsesimpleDiscount = 1, "discount", "discountamount")).Value & " and discountper=" & rs("discountper").Value
                    Else
                        strSql = "Update " & DetailTableName & " set batchtoprint='', discount1=" & Disc1Rate & ", discount2=" & Disc2Rate & ", discount1Amt=" & RATEQty & ", discount2Amt=" & RATEAMT & " where " & VB.IIf(UsesimpleDiscount = 1, "invno", "sno") & "='" & Replace(rs(VB.IIf(UsesimpleDiscount = 1, "invno", "sno")).Value & "", "'", "''") & "' and BatchNo='" & Replace(rs("batchno").Value & "", "'", "''") & "' and pno1=" & rs("pno1").Value & " and productpos is null AND batchtoprint='" & Replace(rs("batchtoprint").Value & "", "'", "''") & "'"
                    End If
                    G_Con.Execute(strSql)
                    inttotification = inttotification + 1
                    rs.MoveNext()
                End While

                ' Only when at least one line was updated does it log the count and set the header
                ' plan column for every collected document: splan for sale-side, pplan for
                ' purchase-side. StrMultiDisc comes from the last line read, but it is the same
                ' for every line of a section because intsimpsectinv is fixed per section.
                If inttotification > 0 Then
                    WriteUserlog("MDI Menu - " & sectionname & "- BatchToPrintUpdate With New Disc Facility", "1", sectionname, CStr(inttotification), "", "", "", "", Nothing, 1, 0)

                    ' cntDoc counts the sections in which at least one line was converted.
                    cntDoc = cntDoc + 1
                    'UPDATION  OF DEFAULT PARTY AND SALEPLAN
                    If UsesimpleDiscount = 1 Then
                        strSql = "Update " & MainTableName & " set splan='" & StrMultiDisc & "' where invno in (" & Strreason & ")"
                        G_Con.Execute(strSql)
                    Else
                        strSql = "Update " & MainTableName & " set pplan='" & StrMultiDisc & "' where sno in (" & Strreason & ")"
                        G_Con.Execute(strSql)
                    End If
                End If
            End If

            ' Delete then insert leaves a single completion flag with value 1, whether or not any
            ' lines were found, so the next call skips this section.
            strSql = "delete from parameter2 where lcase(fieldname1)='" & LCase(sectionname) & "_md_imp'"
            G_Con.Execute(strSql)
            strSql = "insert into parameter2 (fieldname1,fieldvalue1)values('" & LCase(sectionname) & "_md_imp',1)"
            G_Con.Execute(strSql)

        Next  'sectionname
    End Sub

    ''' <summary>
    ''' Filters a keystroke code for invoice-number fields. Lowercase a–z (97–122) becomes its
    ''' uppercase code, e.g. 97 becomes 65, and anything other than A–Z, 0–9, space, backspace (8)
    ''' or carriage return becomes 0. The parameter is ByRef, so the caller's variable ends up
    ''' holding the same value that is returned.
    ''' </summary>
    Public Function validateInvoicesKeyNumber(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim CheckStr As String
        If Intkeyvalue >= 97 And Intkeyvalue <= 122 Then
            Intkeyvalue = Asc(UCase(Chr(Intkeyvalue)))
        End If

        CheckStr = ""
        CheckStr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789 " & Chr(8) & vbCr
        ' 0 is the rejected result; Chr(0) is not in the list either, so an input of 0 stays 0.
        If InStr(CheckStr, Chr(Intkeyvalue)) = 0 Then Intkeyvalue = 0
        Return Intkeyvalue
    End Function


    ''' <summary>
    ''' Same filter as validateInvoicesKeyNumber but also lets / and - through, e.g. 45 (-) is kept
    ''' here and would become 0 there; lowercase letters are still upper-cased first and the ByRef
    ''' argument is changed too.
    ''' </summary>
    Public Function validateInvoicesKeyAlfaNum(ByRef Intkeyvalue As Short) As Short
        Dim CheckStr As String = ""
        On Error Resume Next
        If Intkeyvalue >= 97 And Intkeyvalue <= 122 Then
            Intkeyvalue = Asc(UCase(Chr(Intkeyvalue)))
        End If
        CheckStr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789 /-" & Chr(8) & vbCr
        If InStr(CheckStr, Chr(Intkeyvalue)) = 0 Then Intkeyvalue = 0
        Return Intkeyvalue
    End Function
End Module
