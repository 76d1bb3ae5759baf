' Works out the input tax still available to carry forward up to a closing date, for the tax
' parties named by the caller. It first turns the party list into quoted SQL lists of the tax
' names and party names on the tax plan for each of the two applicablefor kinds. It then reads the
' parties' opening balances and builds a UNION query over INVOICEWISETAXDETAIL from the caller's
' flags. It nets incoming tax against outgoing tax. The result is a string "balance;on amount;net
' amount", or "0;0;0" when nothing is left to carry.
Option Strict Off
Option Explicit On

Imports ADODB
Imports PmsGstValidationDll
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Zip
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module as_mdlInvoiceWiseTaxCalculation

    ''' <summary>
    ''' Of its parameters, the body reads only asRptType, constring, cdt2, L1_ST1 to L1_ST4,
    ''' P_TParty, P_RINPUT, S_DATE and IN_CST. P_TParty is pasted straight into SQL IN (...)
    ''' clauses, so it must already be a comma-separated list of quoted party names.
    ''' </summary>
    Public Function asGetInputTaxForCR(ByRef asRptType As Object, ByRef constring As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef cdt1 As Object, ByRef cdt2 As Object, ByRef L1_ST1 As Object, ByRef L1_ST2 As Object, ByRef L1_ST3 As Object, ByRef L1_ST4 As Object, ByRef P_RT As Object, ByRef P_TParty As Object, ByRef L4_ST1 As Object, ByRef L4_ST2 As Object, ByRef L4_ST3 As Object, ByRef L4_ST4 As Object, ByRef L4_ST5 As Object, ByRef P_RINPUT As Object, ByRef S_DATE As Object, ByRef h_cdt1 As Object, ByRef LoginOperator As Object, ByRef IN_CST As Object) As String
        ' Every failing statement is skipped and the next one runs. A failed open, query or
        ' conversion therefore leaves the affected variable at its earlier value rather than
        ' stopping the function.
        On Error Resume Next
        Dim asFinalResult As String
        Dim asinlist1, asinlist2, asinlist4 As String
        Dim asinqr1, asinqr2, asinqr3 As String
        Dim asinqr4, asinqr5, asinqr6 As String
        Dim asinqr7 As String
        Dim asSdate, asCdate, asFdate, asTdate, asinqr_last, asopeningqry As String
        Dim inpopening As Double
        Dim L_INClosing, L_INTax, L_INTaxcr, L_INTaxdr As Double
        Dim L_INClosingAMT, L_INClosingOAMT, L_INClosingNAMT As Double
        Dim asVATAR1, asVATAR2 As Integer
        Dim RsTR1 As Recordset
        Dim L_VATRSSTR, L_VATRSPAR As String
        Dim asCrstr, Asdramt, asDrStr As String
        Dim L_VATRSPBT As Integer
        Dim RsPTR1 As Recordset
        Dim asCredit As Double
        Dim asDebit As Double
        Dim L_PRSR3 As Recordset
        Dim asord, inrDrOpening, inrCrOpening As Double
        Dim Rssr2, Rssr3, Rssr8 As Recordset
        Dim RsV1 As Recordset
        Dim OnAmt, NetAmt As Double
        Dim OnAmt2, NetAmt2 As Double
        Dim asStr1 As String
        Dim asMyReturn As String
        Dim Cstconstr As String
        Dim Vatconstr As String

        Dim LINConn As New Connection
        Dim Concomp As New Connection


        ' Two connections are in play: LINConn on the caller's string reads the party openings,
        ' and Concomp on pms.vatConStr reads the invoice tax detail.
        pms.ADOStrcnn = constring
        Concomp.Open(pms.vatConStr)
        LINConn.Open((constring))

        Dim asCondexp1, CstCondexp1, vatCondexp1 As String
        ' For a SUMMARY report, tax plan rows with reimbursable = -1 are left out of every tax
        ' plan lookup below. Any other report type applies no such filter.
        If asRptType = "SUMMARY" Then
            asCondexp1 = " AND reimbursable <> -1 "
        Else
            asCondexp1 = "  "
        End If
        Dim asstr As String
        Dim Rsstr As New Recordset
        ' Collects the tax names of applicablefor=1 plans that belong to the given parties.
        asstr = "select distinct taxname from taxplan where applicablefor=1   " & asCondexp1 & " AND  account in(select pcode from party where pname in (" & (P_TParty) & "))"
        Rsstr.Open(asstr, pms.G_Con, CursorTypeEnum.adOpenStatic)
        Do While Rsstr.EOF = False
            ' A String starts as Nothing, which VB compares equal to "", so the first name skips
            ' the comma. Quotes are doubled, so names A and B'C give 'A','B''C'.
            If vatconstr = "" Then
                vatconstr = "'" & Replace(Rsstr.Fields("taxname").Value & "", "'", "''") & "'"
            Else
                vatconstr = vatconstr & "," & "'" & Replace(Rsstr.Fields("taxname").Value & "", "'", "''") & "'"
            End If
            Rsstr.MoveNext()
        Loop
        If Rsstr IsNot Nothing Then Rsstr.Close()

        Rsstr = New Recordset
        ' Same as above for applicablefor=2, building Cstconstr.
        asstr = "select distinct taxname from taxplan where applicablefor=2 " & asCondexp1 & " and account in(select pcode from party where pname in (" & (P_TParty) & "))"
        Rsstr.Open(asstr, pms.G_Con, CursorTypeEnum.adOpenStatic)
        Do While Rsstr.EOF = False
            If Cstconstr = "" Then
                Cstconstr = "'" & Replace(Rsstr.Fields("taxname").Value & "", "'", "''") & "'"
            Else
                Cstconstr = Cstconstr & "," & "'" & Replace(Rsstr.Fields("taxname").Value & "", "'", "''") & "'"
            End If
            Rsstr.MoveNext()
        Loop
        If Rsstr IsNot Nothing Then Rsstr.Close()

        Rsstr = New Recordset
        ' Finds the distinct parties whose applicablefor=1 plans use the collected tax names,
        ' limited again to the caller's parties. Their names feed the outgoing-tax queries.
        asstr = "select DISTINCT party.pname, party.pcode from party inner join taxplan on party.pcode=taxplan.account " & " where taxname in (" & vatconstr & ") " & asCondexp1 & " and applicablefor=1 AND PARTY.pname in (" & (P_TParty) & ")"
        Dim vattaxpnames As String
        Dim vattaxpcodes As Integer
        Rsstr.Open(asstr, pms.G_Con, CursorTypeEnum.adOpenStatic)
        Do While Rsstr.EOF = False


            ' With IN_CST = 1 every matched party is kept. Otherwise a party whose name contains
            ' "CST", in any letter case, is dropped.
            If IN_CST = 1 Then

                If vattaxpnames = "" Then
                    vattaxpnames = "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                    If IsDBNull(Rsstr.Fields("pcode").Value) Then
                        vattaxpcodes = 0
                    Else
                        vattaxpcodes = Rsstr.Fields("pcode").Value
                    End If
                Else
                    vattaxpnames = vattaxpnames & "," & "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                    vattaxpcodes = vattaxpcodes & "," & Rsstr.Fields("pcode").Value
                End If
            Else
                If InStr(Rsstr.Fields("PNAME").Value.ToString.ToUpper, "CST") = 0 Then
                    If vattaxpnames = "" Then
                        vattaxpnames = "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                        If IsDBNull(Rsstr.Fields("pcode").Value) Then
                            vattaxpcodes = 0
                        Else
                            vattaxpcodes = Rsstr.Fields("pcode").Value
                        End If
                    Else
                        vattaxpnames = vattaxpnames & "," & "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                        vattaxpcodes = vattaxpcodes & "," & Rsstr.Fields("pcode").Value
                    End If
                End If
            End If
            Rsstr.MoveNext()
        Loop
        If Rsstr IsNot Nothing Then Rsstr.Close()

        Rsstr = New Recordset
        ' Mirror of the applicablefor=1 pass for applicablefor=2. Its party names feed the opening
        ' balance and the incoming-tax queries.
        asstr = "select DISTINCT party.pname, party.pcode from party inner join taxplan on party.pcode=taxplan.account " & " where taxname in (" & Cstconstr & ") " & asCondexp1 & " and applicablefor=2 AND PARTY.pname in (" & (P_TParty) & ")"
        Dim csttaxpnames As String
        Dim csttaxpcodes As Integer
        Rsstr.Open(asstr, pms.G_Con, CursorTypeEnum.adOpenStatic)
        Do While Rsstr.EOF = False
            If IN_CST = 1 Then

                If csttaxpnames = "" Then
                    csttaxpnames = "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                    If IsDBNull(Rsstr.Fields("pcode").Value) Then
                        csttaxpcodes = 0
                    Else
                        csttaxpcodes = Rsstr.Fields("pcode").Value
                    End If
                Else
                    csttaxpnames = csttaxpnames & "," & "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                    csttaxpcodes = csttaxpcodes & "," & Rsstr.Fields("pcode").Value
                End If
            Else
                ' Same CST name filter as the first party pass, governed by IN_CST.
                If InStr(Rsstr.Fields("pname").Value.ToString.ToUpper, "CST") = 0 Then
                    If csttaxpnames = "" Then
                        csttaxpnames = "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                        If IsDBNull(Rsstr.Fields("pcode").Value) Then
                            csttaxpcodes = 0
                        Else
                            csttaxpcodes = Rsstr.Fields("taxsur").Value
                        End If
                    Else
                        csttaxpnames = csttaxpnames & "," & "'" & Replace(Rsstr.Fields("pname").Value & "", "'", "''") & "'"
                        csttaxpcodes = csttaxpcodes & "," & Rsstr.Fields("pcode").Value
                    End If
                End If
            End If
            Rsstr.MoveNext()
        Loop
        If Rsstr IsNot Nothing Then Rsstr.Close()

        ' A DETAIL report discards both filtered name lists and uses the caller's party list as
        ' is. The filtering above therefore only shapes other report types.
        If asRptType = "DETAIL" Then
            csttaxpnames = P_TParty
            vattaxpnames = P_TParty
        End If


        Dim Rslast As New Recordset
        Dim asTaxact As Integer
        asTaxact = 2

            Dim Rs2 As Recordset
            ' The opening is taken only over the applicablefor=2 party names.
            asopeningqry = "select sum(party.dropening) as opening,SUM(CRopening) as crop from party where party.pname in(" & csttaxpnames & ")"
            Rs2 = New Recordset
            Rs2.Open(asopeningqry, LINConn, CursorTypeEnum.adOpenStatic)
            inpopening = 0
            ' The opening counts only when the debit total exceeds zero and the credit total. With
            ' 500 debit and 200 credit it is 300; with 100 debit and 150 credit it stays 0.
            If Val(Rs2.Fields("opening").Value.ToString) > 0 Then
                If Val(Rs2.Fields("opening").Value.ToString) > Val(Rs2.Fields("crop").Value.ToString) Then
                    inpopening = Val(Rs2.Fields("opening").Value.ToString) - Val(Rs2.Fields("crop").Value.ToString)
                End If
            End If
            asSdate = S_DATE
            ' Picks the column used in the date test of the purchase and transfer-in queries:
            ' invno when S_DATE is "SDATE", otherwise sdate.
            If S_DATE = "SDATE" Then
                asSdate = " invno "
            Else
                asSdate = " sdate "
            End If
            asinqr_last = ""

            Dim asonamtsale, asonamtpur, oamt As Double
            Dim asnetamtsale, asnetamtpur, namt As Double
            Dim taxinput As Double

            ' Keeps the opening before any movement is added, so it can later be added to the
            ' on-amount and net-amount totals.
            taxinput = inpopening

            ' The balance is computed only when P_RINPUT is 1.
            If P_RINPUT = 1 Then
                If L1_ST1 = 1 Then
                    ' Rows tagged TYPE 2 hold outgoing tax (sale, transfer out, debit) over the
                    ' applicablefor=1 names. TYPE 1 holds incoming tax (purchase, transfer in,
                    ' credit) over the applicablefor=2 names. Each query has only an upper date
                    ' bound, so totals run from the start of the data up to cdt2, written as an
                    ' Access #MM/dd/yyyy# literal.
                    asinqr_last = "SELECT 2 AS TYPE, SUM(TAXAMOUNT) as Taxamt,sum(OnAmount) as OAmt,sum(NetAmount) as NAmt FROM INVOICEWISETAXDETAIL WHERE TRANSNAME='SALE' AND INVDATE <= #" & VB6.Format(cdt2, "MM/dd/yyyy") _
                           & "# AND TAXNAME IN(" & vattaxpnames & ") group by type"

                    ' No separator check is needed here, because the sale query was just appended.
                    asinqr_last = asinqr_last & " union " & "SELECT 1 as type, SUM(TAXAMOUNT) as Taxamt ,sum(OnAmount) as OAmt,sum(NetAmount) as NAmt FROM INVOICEWISETAXDETAIL WHERE TRANSNAME='PURCHASE' AND " & asSdate & " <= #" & VB6.Format(cdt2, "MM/dd/yyyy") _
                   & "# AND TAXNAME IN(" & csttaxpnames & ") group by type"
                End If

                If L1_ST2 = 1 Then
                    ' The separator is " union " only when some query text already exists, so the
                    ' combined SQL never starts with UNION.
                    If asinqr_last <> "" Then
                        asinqr5 = "  union  "

                    Else
                        asinqr5 = ""
                    End If
                    ' Transfers follow the same split: out is outgoing tax over the first name
                    ' list, in is incoming tax over the second.
                    asinqr_last = asinqr_last & asinqr5 & "SELECT 2 AS TYPE,SUM(TAXAMOUNT)as TAxamt ,sum(OnAmount) as OAmt,sum(NetAmount) as NAmt FROM INVOICEWISETAXDETAIL WHERE TRANSNAME='TRANSFEROUT' AND INVDATE <= #" & VB6.Format(cdt2, "MM/dd/yyyy") _
                  & "# AND TAXNAME IN(" & vattaxpnames & ") group by type"

                    asinqr_last = asinqr_last & " union " & "SELECT 1 AS TYPE,SUM(TAXAMOUNT)as Taxamt ,sum(OnAmount) as OAmt,sum(NetAmount) as NAmt FROM INVOICEWISETAXDETAIL WHERE TRANSNAME='TRANSFERIN' AND " & asSdate & " <= #" & VB6.Format(cdt2, "MM/dd/yyyy") _
                  & "# AND TAXNAME IN(" & csttaxpnames & ") group by type"


                End If
                ' Separator recomputed so the debit query joins correctly whether or not sales or
                ' transfers were included.
                If asinqr_last <> "" Then
                    asinqr5 = "  union  "

                Else
                    asinqr5 = ""
                End If

                ' Debit notes count as outgoing tax.
                If L1_ST4 = 1 Then
                    asinqr_last = asinqr_last & asinqr5 & "SELECT 2 AS TYPE,SUM(TAXAMOUNT)as Taxamt ,sum(OnAmount) as OAmt,sum(NetAmount) as NAmt FROM INVOICEWISETAXDETAIL WHERE TRANSNAME='DEBIT' AND INVDATE <= #" & VB6.Format(cdt2, "MM/dd/yyyy") _
            & "# AND TAXNAME IN(" & vattaxpnames & ") group by type"

                End If
                If asinqr_last <> "" Then
                    asinqr5 = "  union  "

                Else
                    asinqr5 = ""
                End If
                ' Credit notes count as incoming tax, filtered on INVDATE rather than the chosen
                ' purchase date column.
                If L1_ST3 = 1 Then
                    asinqr_last = asinqr_last & asinqr5 & "SELECT 1 AS TYPE,SUM(TAXAMOUNT)as Taxamt ,sum(OnAmount) as OAmt,sum(NetAmount) as NAmt FROM INVOICEWISETAXDETAIL WHERE TRANSNAME='CREDIT' AND INVDATE <= #" & VB6.Format(cdt2, "MM/dd/yyyy") _
                  & "# AND TAXNAME IN(" & csttaxpnames & ") group by type"
                End If
                If asinqr_last <> "" Then
                    asinqr5 = "  union  "

                Else
                    asinqr5 = ""
                End If

                ' The ORDER BY applies to the whole UNION. The static cursor makes RecordCount
                ' meaningful for the MoveFirst check.
                Rslast.Open(asinqr_last & " ORDER BY TYPE", Concomp, CursorTypeEnum.adOpenStatic)
                If Rslast.RecordCount > 0 Then
                    Rslast.MoveFirst()
                End If
                Do While Not Rslast.EOF


                    ' Rows with a null tax sum are skipped entirely, so their amounts do not reach
                    ' any total.
                    If Not IsDBNull(Rslast.Fields("TAxamt").Value) Then
                        ' Tax is split by type into sales and purchase totals.
                        If Val(Rslast.Fields("type").Value.ToString) = 2 Then
                            asonamtsale = asonamtsale + Val(Rslast.Fields("Taxamt").Value.ToString)
                        Else
                            asonamtpur = asonamtpur + Val(Rslast.Fields("Taxamt").Value.ToString)
                        End If

                        ' On and net amounts add up across both types alike.
                        oamt = oamt + Val(Rslast.Fields("oAmt").Value.ToString)
                        namt = namt + Val(Rslast.Fields("namt").Value.ToString)
                    End If

                    Rslast.MoveNext()
                Loop
                If Rslast IsNot Nothing Then Rslast.Close()


                ' Incoming tax adds to the opening, and the carry forward is what exceeds outgoing
                ' tax. Opening 300, purchases 1000 and sales 700 give 1300 > 700, so 600 is
                ' returned.
                inpopening = inpopening + asonamtpur

                ' When outgoing tax equals or exceeds the available input, nothing is carried and
                ' the result is "0;0;0".
                If inpopening > asonamtsale Then
                    inpopening = inpopening - asonamtsale
                    If inpopening > 0 Then

                        ' The pre-movement opening is added to both amount totals, so they cover
                        ' the opening as well as the period rows.
                        oamt = oamt + taxinput
                        namt = namt + taxinput
                        asFinalResult = inpopening.ToString & ";" & oamt.ToString & ";" & namt.ToString

                    Else
                        asFinalResult = "0" & ";" & "0" & ";" & "0"

                    End If

                Else
                    asFinalResult = "0" & ";" & "0" & ";" & "0"
                End If
                ' The function value is set only in this branch.
                asGetInputTaxForCR = asFinalResult
            Else
                ' When P_RINPUT is not 1, only local variables are cleared. The function value is
                ' never assigned, so the caller receives Nothing.
                asinqr5 = Nothing
                asinqr_last = Nothing
                asTaxact = Nothing
                csttaxpcodes = Nothing
                csttaxpnames = Nothing
                vattaxpcodes = Nothing
                vattaxpnames = Nothing
                Cstconstr = Nothing
                vatconstr = Nothing
                LINConn = Nothing
                Concomp = Nothing
                asCondexp1 = Nothing
                Rslast = Nothing
                asSdate = Nothing
                inpopening = Nothing
                oamt = Nothing
                namt = Nothing
                taxinput = Nothing
                asonamtpur = Nothing
                asonamtsale = Nothing
                asFinalResult = Nothing
            End If
    End Function

End Module
