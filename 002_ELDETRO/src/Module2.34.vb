' Computes the tax on one sale line from the rows of a named tax plan, using an ADODB connection
' that is opened and closed inside the call. MRV_TaxCal reads the parameter table once and then
' walks the plan's taxplan rows in orderby order. For each row it picks a base amount (rate, MRP,
' or MRP with that row's percent taken out), applies discounts and adjustments, and adds either a
' percentage tax or a per-quantity tax. Running totals carried from row to row, mainly SudTaxP and
' TaxOnAmt, let later rows be charged on earlier tax. When an account is given, the result is the
' tax booked to that account; otherwise it is the sum of the row taxes, each rounded to two
' decimals.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Http
Imports DatenrV2
Imports Newtonsoft.Json
Partial Module Module2


    ''' <summary>
    ''' With no declared type the result is Object. A positive acname asks for one account's tax,
    ''' and zero asks for the total. A positive ddd is a fixed discount that replaces the Dis1
    ''' percent. RsDis is added to either discount.
    ''' </summary>
    Function MRV_TaxCal(ByVal constring As String, ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal Actualrate As Double = 0, Optional ByVal KotAmt As Double = 0, Optional ByVal jkonamt As Double = 0)
        ' Any runtime error jumps to lllb, which closes the connection and resumes at the
        ' statement after the one that failed.
        On Error GoTo lllb
        Dim mconnection As New ADODB.Connection
        mconnection.Open(constring)
        Dim Rate As Double, Gross1 As Double, SS As Double, RD As Double, NetAmt As Double, TaxAmt As Double
        Dim TaxPer As Double, TaxInQty As Double, Free As Double, Msp1 As Double, Msp As Double, SudTax As Double, AftrBfr As Double, AccAmt As Double, TOnval As Double, LessPerOnAmt As Double
        Dim TaxVal As Double, i As Integer, Rs As String = "", RS1 As New ADODB.Recordset, Rs2 As New ADODB.Recordset
        Dim SudTaxP As Double
        Dim retamt As Double, TaxOnAmt As Double
        retamt = 0
        AccAmt = 0
        TaxOnAmt = 0
        SudTaxP = 0
        ' Only the showkot field of this table is used later, to decide whether KotAmt joins the
        ' base.
        Rs = "Select * from parameter"
        Rs2 = New ADODB.Recordset
        Rs2.Open(Rs, mconnection, 3, -1)
        ' The plan name is trimmed and its quotes are doubled so it can sit inside the SQL
        ' literal.
        Rs = "select taxplan.* from taxplan where (taxname ='" & TaxPlan1.Trim.Replace("'", "''") & "') order by orderby"
        RS1 = New ADODB.Recordset
        RS1.Open(Rs, mconnection, 3, -1)
        ' An empty plan skips straight to cleanup, leaving the result unassigned.
        If RS1.RecordCount > 0 Then
            ' If no plan row posts to the requested account, the answer is 0 without computing
            ' anything.
            If acname > 0 Then
                i = 0
                If RS1.RecordCount > 0 Then
                    RS1.MoveFirst()
                    Do While RS1.EOF = False
                        If RS1.Fields("account").Value = acname Then
                            i = i + 1
                        End If
                        RS1.MoveNext()
                    Loop
                End If
                If i = 0 Then
                    MRV_TaxCal = 0
                    If mconnection.State = 1 Then mconnection.Close()
                    Exit Function
                End If
            End If
            Dim bll As Boolean
            ' Actualrate replaces Rate1 only when at least one plan row has a positive
            ' schemewisetaxplan.
            If Actualrate > 0 Then
                RS1.MoveFirst()
                bll = False
                Do While RS1.EOF = False
                    If RS1.Fields("schemewisetaxplan").Value > 0 Then
                        bll = True
                        Exit Do
                    End If
                    RS1.MoveNext()
                Loop
                If bll = True Then
                    Rate1 = Actualrate
                End If
            End If

            ' Collects each row's added tax so the total can be rounded per row at the end.
            Dim objal As New ArrayList
            objal.Clear()
            If RS1.RecordCount > 0 Then RS1.MoveFirst()
            Dim PPTI As Double = 0
            Do While RS1.EOF = False
                If Not IsDBNull(RS1.Fields("TaxInQty").Value) Then
                    PPTI = RS1.Fields("TaxInQty").Value
                Else
                    PPTI = 0
                End If
                If Not IsDBNull(RS1.Fields("taxsur").Value) Then
                    SudTax = RS1.Fields("taxsur").Value
                Else
                    SudTax = 0
                End If
                If Not IsDBNull(RS1.Fields("afterbefore").Value) Then
                    AftrBfr = RS1.Fields("afterbefore").Value
                Else
                    AftrBfr = 0
                End If
                If Not IsDBNull(RS1.Fields("taxonrate").Value) Then
                    Msp1 = RS1.Fields("taxonrate").Value
                Else
                    Msp1 = 0
                End If
                If Not IsDBNull(RS1.Fields("taxonfree").Value) Then
                    Free = RS1.Fields("taxonfree").Value
                Else
                    Free = 0
                End If
                If Not IsDBNull(RS1.Fields("calculateon").Value) Then
                    Msp = RS1.Fields("calculateon").Value
                Else
                    Msp = 0
                End If
                If Not IsDBNull(RS1.Fields("LessPerOnAmt").Value) Then
                    LessPerOnAmt = RS1.Fields("LessPerOnAmt").Value
                Else
                    LessPerOnAmt = 0
                End If
                ' taxonrate 1 taxes the selling rate, and taxonfree decides whether free units
                ' count. Other values not matched below keep the Rate and RD left by the previous
                ' row.
                If Msp1 = 1 Then
                    If Free = 0 Then
                        Rate = Rate1 * Qty1
                        Gross1 = Rate1 * Qty1
                    Else
                        Rate = Rate1 * (Qty1 + Free1)
                        Gross1 = Rate1 * (Qty1 + Free1)
                    End If
                    ' Percent discount example: Gross1 500 with Dis1 2 gives RD 10.00.
                    If ddd > 0 Then
                        RD = ddd
                    Else
                        RD = Format(Gross1 * Dis1 / 100, "#########0.00")

                    End If
                    If RsDis > 0 Then
                        RD = RD + RsDis
                    End If
                Else
                    If Msp1 = 2 Then
                        If Free = 0 Then
                            Rate = Mrp1 * Qty1
                        Else
                            Rate = Mrp1 * (Qty1 + Free1)
                        End If
                        RD = 0
                    ElseIf Msp1 = 3 Then
                        If Free = 0 Then
                            Rate = (100 / (100 + Val(RS1.Fields("percent").Value)) * Mrp1 * Qty1)
                        Else
                            Rate = 100 / (100 + Val(RS1.Fields("percent").Value)) * Mrp1 * (Qty1 + Free1)
                        End If
                        RD = 0
                    End If
                End If
                ' calculateon 3 stacks this row on tax already accumulated in SudTaxP; with taxsur
                ' 2 the tax alone becomes the base.
                If Msp = 2 Then
                    Rate = Rate
                Else
                    If Msp = 3 And SudTax = 1 Then
                        Rate = Rate + SudTaxP
                    ElseIf Msp = 3 And SudTax = 2 Then
                        Rate = SudTaxP
                    Else
                        Rate = Rate + TaxVal
                    End If
                End If
                ' Example: Rate 200 with LessPerOnAmt 5 becomes 190.
                If LessPerOnAmt <> 0 Then
                    Rate = Rate - (Rate * LessPerOnAmt / 100)
                End If
                If Msp1 = 1 Then
                    If Addl <> 0 Then Rate = Rate + (Addl * Qty1)
                End If
                ' Discount reduction happens after RD is set for this row, so it applies once per
                ' row.
                If pms.less > 0 Then
                    RD = RD - (RD * pms.less / 100)
                End If
                TaxAmt = 0
                AccAmt = 0
                ' A showkot of 2 in the parameter table adds the KotAmt charge into the base.
                If Rs2.Fields("showkot").Value = 2 Then
                    SS = Rate + KotAmt
                    NetAmt = SS
                Else
                    SS = Rate
                    NetAmt = SS
                End If

                ' taxsur 2 charges this row on earlier tax rather than on the goods: retamt,
                ' SudTaxP or TaxOnAmt, chosen by calculateon.
                If RS1.Fields("taxsur").Value = 2 Then
                    If Msp = 2 Then
                        NetAmt = retamt
                    ElseIf Msp = 3 Then
                        NetAmt = SudTaxP
                    Else
                        NetAmt = TaxOnAmt
                    End If
                End If
                ' afterbefore 1 taxes the base after the discount, for example (100 - 10) at 5
                ' percent gives 4.5.
                If RS1.Fields("afterbefore").Value = 1 Then
                    ' taxsur 3 is subtracted from SS and is left out of objal, so it never reaches
                    ' the total returned when acname is zero.
                    If RS1.Fields("taxsur").Value = 3 Then
                        AccAmt = AccAmt + ((TaxOnAmt - RD) * RS1.Fields("percent").Value) / 100
                        TaxAmt = TaxAmt + ((NetAmt - RD) * RS1.Fields("percent").Value) / 100
                        SS = SS - (((NetAmt - RD) * RS1.Fields("percent").Value) / 100)

                    Else
                        If Val(PPTI) = 0 Then
                            TaxOnAmt = TaxOnAmt + ((TaxOnAmt - RD) * RS1.Fields("percent").Value) / 100
                            SudTaxP = SudTaxP + ((NetAmt - RD) * RS1.Fields("percent").Value) / 100
                            TaxAmt = ((NetAmt - RD) * RS1.Fields("percent").Value) / 100
                            objal.Add(TaxAmt)
                            SS = SS + ((NetAmt - RD) * RS1.Fields("percent").Value) / 100
                        Else
                            ' Fixed tax per unit, for example Qty1 5 with TAXINQTY 2 gives 10,
                            ' ignoring the percent.
                            TaxOnAmt = TaxOnAmt + (Qty1 * RS1.Fields("TAXINQTY").Value)
                            SudTaxP = SudTaxP + (Qty1 * RS1.Fields("TAXINQTY").Value)
                            TaxAmt = Qty1 * RS1.Fields("TAXINQTY").Value
                            objal.Add(TaxAmt)
                            SS = SS + (Qty1 * RS1.Fields("TAXINQTY").Value)
                        End If
                    End If
                Else
                    ' In this branch the percentage is taken of SudTaxP, the tax accumulated so
                    ' far, not of the goods value.
                    If RS1.Fields("taxsur").Value = 3 Then
                        AccAmt = AccAmt + ((TaxOnAmt - RD) * RS1.Fields("percent").Value) / 100
                        TaxAmt = TaxAmt + ((NetAmt - RD) * RS1.Fields("percent").Value) / 100
                        SS = SS - (((NetAmt - RD) * RS1.Fields("percent").Value) / 100)

                    Else
                        If Val(PPTI) = 0 Then
                            ' SudTaxP is raised before TaxAmt is taken from it: SudTaxP 10 at 10
                            ' percent becomes 11, and TaxAmt is 1.1.
                            TaxOnAmt = TaxOnAmt + ((SudTaxP * RS1.Fields("percent").Value) / 100)
                            SudTaxP = SudTaxP + ((SudTaxP * RS1.Fields("percent").Value) / 100)
                            TaxAmt = ((SudTaxP * RS1.Fields("percent").Value) / 100)
                            objal.Add(TaxAmt)
                            SS = SS + (SudTaxP * RS1.Fields("percent").Value) / 100
                        Else
                            TaxOnAmt = TaxOnAmt + (Qty1 * RS1.Fields("TAXINQTY").Value)
                            SudTaxP = SudTaxP + (Qty1 * RS1.Fields("TAXINQTY").Value)
                            TaxAmt = Qty1 * RS1.Fields("TAXINQTY").Value
                            objal.Add(TaxAmt)
                            SS = SS + (Qty1 * RS1.Fields("TAXINQTY").Value)
                        End If
                    End If
                End If
                ' Keeps the first nonzero SudTaxP for later taxsur 2 rows whose calculateon is 2.
                If retamt = 0 Then retamt = SudTaxP
                If Msp <> 3 Then SudTaxP = SudTaxP

                If RS1.Fields("taxsur").Value = 1 Then
                    NetAmt = SS
                ElseIf RS1.Fields("taxsur").Value = 3 Then
                    NetAmt = SS
                End If
                ' AccAmt was cleared at the start of this row, so it ends holding only what the
                ' last row left in it.
                If RS1.Fields("account").Value = acname Then
                    AccAmt = AccAmt + TaxAmt
                End If

                ' Rounds the running tax to at most six decimals to limit floating-point drift
                ' between rows.
                SudTaxP = Val(Format(SudTaxP, "#########0.00####"))
                RS1.MoveNext()
            Loop
            ' The account path does not close the connection here; it falls through to the cleanup
            ' below, which closes it.
            If acname > 0 Then
                MRV_TaxCal = Val(AccAmt)
            Else
                Dim mt As Double
                ' Each row's tax is rounded before summing, so 1.234 and 2.346 total 3.58.
                For i = 0 To objal.Count - 1
                    mt = mt + (Val(Format(Val(objal(i)), "########0.00")))
                Next
                If mconnection.State = 1 Then mconnection.Close()
                Return mt
            End If
        End If
        ' This cleanup is reached both by the account path and by an empty plan; the connection is
        ' always closed before leaving.
        Gross1 = 0
        Rate = 0
        TaxAmt = 0
        RD = 0
        NetAmt = 0
        TaxInQty = 0
        Free = 0
        Msp1 = 0
        Msp = 0
        SudTax = 0
        AftrBfr = 0
        AccAmt = 0
        TOnval = 0
        TaxVal = 0
        i = 0
        SS = 0
        Rs = Nothing
        RS1 = Nothing
        Rs2 = Nothing
        SudTaxP = 0
        RS1 = Nothing
        Rs2 = Nothing
        If mconnection.State = 1 Then mconnection.Close()
        Exit Function
' Because of Resume Next, execution continues even after the connection is closed. The value
' returned is whatever the remaining statements produce.
lllb:
        If mconnection.State = 1 Then mconnection.Close()

        Resume Next
    End Function
End Module
