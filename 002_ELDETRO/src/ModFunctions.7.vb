' Computes a product's free-goods scheme from the scheme table, based on a quantity, an optional
' date and an optional code matched against Pcode. The single function tries its lookups in a
' fixed order. With a date, it first reads rows for the given code that are valid on that date,
' then that code's undated rows, then the same two lookups for rows stored with Pcode 0. Without a
' date, each code level uses one query that ignores the date columns. A later stage runs only
' while the result is still an empty string, so the first stage that assigns a value decides the
' answer. Every query runs over the shared connection pms.G_Con.
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Data.SqlClient
Imports System.Net.Mail

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Module ModFunctions

    ''' <summary>
    ''' P_Pno is matched against Pnoon to pick scheme rows and against pnofrom and pnofrom1 to
    ''' decide which free amounts apply. P_Fraction 0 gives whole-slab arithmetic and any positive
    ''' value gives proportional arithmetic. P_RTYPE 1 returns the slab as text, and any other value
    ''' returns the computed free quantity. The ByRef arguments are only read, never assigned.
    ''' </summary>
    Friend Function Sk_ProductScheme(ByRef P_Pno As Object, ByRef P_Qty As Object, ByRef P_Date As Object, Optional ByRef P_Fraction As Integer = 0, Optional ByRef P_RTYPE As Integer = 0, Optional ByRef P_PCODE As Object = Nothing) As Object


        'P_Fraction = 0 'with integer
        'P_Fraction = 1 'with fraction
        'p_RTYPE =1 with string
        'P_RTYPE =2 WITH  number ONLY

        On Error Resume Next
        ' One recordset object is reused by every stage, each of which opens it and then closes
        ' it. Because of On Error Resume Next, a failed open or field read raises nothing and
        ' execution continues with the next statement.
        Dim RS_Scheme As New ADODB.Recordset
        ' Accumulates the free quantity the chosen row grants to P_Pno. It is declared once for
        ' the whole function and never reset between stages.
        Dim Myqty As Object

        ' The empty string is the "nothing found yet" marker checked before each later stage. If
        ' no stage assigns a value, it is also what the caller receives.
        Sk_ProductScheme = ""
        ' Only a positive code tries rows bound to that code first. Val turns an empty, missing or
        ' non-numeric code into 0, which skips straight to the Pcode 0 lookups below.
        If Val(P_PCODE) > 0 Then


            ' A non-blank date selects the dated-then-undated pair of lookups. A blank date uses
            ' the single query in the Else branch.
            If LTrim(RTrim(P_Date)) <> "" Then
                'With Date
                If LTrim(RTrim(Sk_ProductScheme)) = "" Then


                    '1,2,3
                    If P_Fraction > 0 Then
                        ' In fraction mode Scheme1 is not limited by the quantity, so the
                        ' descending order puts the largest slab first even when the quantity is
                        ' below it. The dates are written month first inside # delimiters, and a
                        ' row qualifies when the date falls between [from] and [To] inclusive.
                        RS_Scheme.Open("Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And [from] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And [To] >= #" & Format(P_Date, "MM/dd/yyyy") & "# Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        ' Integer mode keeps only slabs whose threshold Scheme1 does not exceed
                        ' the quantity. Descending order then makes the first record the largest
                        ' slab reached: with slabs of 5 and 10 and a quantity of 8, the row for 5
                        ' is used.
                        RS_Scheme.Open("Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And [from] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And [To] >= #" & Format(P_Date, "MM/dd/yyyy") & "# And Scheme1 <= (" & Val(P_Qty) & ") Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If


                    ' Only the first record is ever read. When the count is not above zero,
                    ' nothing is assigned and the result stays empty for the next stage.
                    Dim Co As Object = RS_Scheme.RecordCount
                    Dim t1 As Object
                    Dim t2 As Object
                    Dim T3 As Object

                    If Co > 0 Then

                        ' Scheme values that are not greater than zero are replaced by 0, so
                        ' negative figures never enter the arithmetic.
                        If RS_Scheme.Fields("scheme1").Value > 0 Then
                            t1 = RS_Scheme.Fields("Scheme1").Value
                        Else
                            t1 = 0
                        End If

                        If RS_Scheme.Fields("scheme2").Value > 0 Then
                            t2 = RS_Scheme.Fields("Scheme2").Value
                        Else
                            t2 = 0
                        End If

                        If RS_Scheme.Fields("scheme3").Value > 0 Then
                            T3 = RS_Scheme.Fields("Scheme3").Value
                        Else
                            T3 = 0
                        End If

                        ' The row grants t2 when pnofrom is the requested product and T3 when
                        ' pnofrom1 is. When both match, both are added, so t2 = 1 and T3 = 2 give
                        ' 3.
                        If RS_Scheme.Fields("pnofrom").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(t2)
                        End If
                        If RS_Scheme.Fields("pnofrom1").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(T3)
                        End If


                        Dim F2 As Object
                        ' Keeps the free amount per slab before scaling by quantity. The text
                        ' result uses this value.
                        F2 = Myqty

                        If P_Fraction > 0 Then
                            ' Proportional free quantity is the free amount per unit times the
                            ' quantity. For example, t1 = 10, free = 1 and quantity = 25 give 2.5,
                            ' which the next line formats with one decimal.
                            Myqty = (Val(Myqty) / t1) * Val(P_Qty)
                            Myqty = Format(Val(Myqty), "########0.0")
                        Else
                            Dim TTQ As Object
                            ' Counts whole slabs completed, because Fix drops the fraction: 25 /
                            ' 10 = 2.5 becomes 2, and with 1 free per slab the result is 2. The
                            ' Scheme1 <= quantity filter ensures at least one slab whenever t1 is
                            ' positive.
                            TTQ = Val(P_Qty) / Val(t1)
                            TTQ = Fix(Val(TTQ))
                            Myqty = Val(Myqty) * Val(TTQ)
                        End If

                        ' The text form "t1+F2" (for example "10+1") describes the slab itself and
                        ' does not depend on the quantity. Every other P_RTYPE value returns the
                        ' number.
                        If P_RTYPE = 1 Then
                            Sk_ProductScheme = Val(t1) & "+" & Val(F2)
                        Else
                            Sk_ProductScheme = Val(Myqty)
                        End If


                    End If
                    ' Closing here lets the same recordset object be reopened by the next stage.
                    RS_Scheme.Close()
                End If

                '(5)-(6)-(7)--------------------------------------------------------------------------------
                If LTrim(RTrim(Sk_ProductScheme)) = "" Then
                    If P_Fraction > 0 Then
                        ' This stage is reached only when the dated lookup assigned nothing. It
                        ' considers only rows whose [from] and [To] are both empty, so rows with
                        ' any date range are excluded.
                        RS_Scheme.Open("Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And [from] is Null And [To] is Null Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        ' Applies the same threshold rule as the integer-mode dated query, but
                        ' restricted to undated rows.
                        RS_Scheme.Open("Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") And [from] is Null And [To] is Null Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    Dim Co As Object = RS_Scheme.RecordCount
                    Dim t1 As Object
                    Dim t2 As Object
                    Dim T3 As Object

                    If Co > 0 Then

                        If RS_Scheme.Fields("scheme1").Value > 0 Then
                            t1 = RS_Scheme.Fields("Scheme1").Value
                        Else
                            t1 = 0
                        End If

                        If RS_Scheme.Fields("scheme2").Value > 0 Then
                            t2 = RS_Scheme.Fields("Scheme2").Value
                        Else
                            t2 = 0
                        End If

                        If RS_Scheme.Fields("scheme3").Value > 0 Then
                            T3 = RS_Scheme.Fields("Scheme3").Value
                        Else
                            T3 = 0
                        End If

                        If RS_Scheme.Fields("pnofrom").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(t2)
                        End If
                        If RS_Scheme.Fields("pnofrom1").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(T3)
                        End If


                        Dim F2 As Object
                        F2 = Myqty

                        If P_Fraction > 0 Then
                            Myqty = (Val(Myqty) / t1) * Val(P_Qty)
                            Myqty = Format(Val(Myqty), "########0.0")
                        Else
                            Dim TTQ As Object
                            TTQ = Val(P_Qty) / Val(t1)
                            TTQ = Fix(Val(TTQ))
                            Myqty = Val(Myqty) * Val(TTQ)
                        End If

                        If P_RTYPE = 1 Then
                            Sk_ProductScheme = Val(t1) & "+" & Val(F2)
                        Else
                            Sk_ProductScheme = Val(Myqty)
                        End If


                    End If
                    RS_Scheme.Close()
                End If
            Else
                'only numeric
                '(1)-(2)-(3)------------------------------------------------------------------------------
                If P_Fraction > 0 Then
                    ' Without a date there is no filter on [from] or [To]. Dated rows from any
                    ' period compete with undated ones purely by Scheme1.
                    RS_Scheme.Open("Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    ' Without a date, integer mode still keeps only slabs reached by the quantity,
                    ' taking the largest first.
                    RS_Scheme.Open("Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
                Dim Co As Object = RS_Scheme.RecordCount
                Dim t1 As Object
                Dim t2 As Object
                Dim T3 As Object

                If Co > 0 Then

                    If RS_Scheme.Fields("scheme1").Value > 0 Then
                        t1 = RS_Scheme.Fields("Scheme1").Value
                    Else
                        t1 = 0
                    End If

                    If RS_Scheme.Fields("scheme2").Value > 0 Then
                        t2 = RS_Scheme.Fields("Scheme2").Value
                    Else
                        t2 = 0
                    End If

                    If RS_Scheme.Fields("scheme3").Value > 0 Then
                        T3 = RS_Scheme.Fields("Scheme3").Value
                    Else
                        T3 = 0
                    End If

                    If RS_Scheme.Fields("pnofrom").Value = Val(P_Pno) Then
                        Myqty = Val(Myqty) + Val(t2)
                    End If
                    If RS_Scheme.Fields("pnofrom1").Value = Val(P_Pno) Then
                        Myqty = Val(Myqty) + Val(T3)
                    End If


                    Dim F2 As Object
                    F2 = Myqty

                    If P_Fraction > 0 Then
                        Myqty = (Val(Myqty) / t1) * Val(P_Qty)
                        Myqty = Format(Val(Myqty), "########0.0")
                    Else
                        Dim TTQ As Object
                        TTQ = Val(P_Qty) / Val(t1)
                        TTQ = Fix(Val(TTQ))
                        Myqty = Val(Myqty) * Val(TTQ)
                    End If

                    If P_RTYPE = 1 Then
                        Sk_ProductScheme = Val(t1) & "+" & Val(F2)
                    Else
                        Sk_ProductScheme = Val(Myqty)
                    End If


                End If
                RS_Scheme.Close()
            End If
            'end pcode >0
        End If

        '------------------------------------------------------------------------------------------

        If LTrim(RTrim(Sk_ProductScheme)) = "" Then
            ' This fallback on rows stored with Pcode 0 runs after the code-specific stages find
            ' nothing. It is the only lookup performed when the code is 0 or not numeric.
            If LTrim(RTrim(P_Date)) <> "" Then
                'With Date

                '(1)-(2)-(3)--------------------------------------------------------------------------------
                If LTrim(RTrim(Sk_ProductScheme)) = "" Then
                    '1,2,3
                    If P_Fraction > 0 Then
                        ' Applies the same dated rule as the first stage, but only to Pcode 0
                        ' rows.
                        RS_Scheme.Open("Select * From scheme Where Pnoon = (" & Val(P_Pno) & ") And [from] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And [To] >= #" & Format(P_Date, "MM/dd/yyyy") & "# And Pcode = (0) Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        ' Applies the integer-mode threshold filter to dated Pcode 0 rows.
                        RS_Scheme.Open("Select * From scheme Where Pnoon = (" & Val(P_Pno) & ") And [from] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And [To] >= #" & Format(P_Date, "MM/dd/yyyy") & "# And Scheme1 <= (" & Val(P_Qty) & ") And Pcode = (0) Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If

                    Dim Co As Object = RS_Scheme.RecordCount
                    Dim t1 As Object
                    Dim t2 As Object
                    Dim T3 As Object

                    ' The arithmetic below is identical to the code-specific stages, so a change
                    ' to the scheme calculation has to be repeated in every stage.
                    If Co > 0 Then

                        If RS_Scheme.Fields("scheme1").Value > 0 Then
                            t1 = RS_Scheme.Fields("Scheme1").Value
                        Else
                            t1 = 0
                        End If

                        If RS_Scheme.Fields("scheme2").Value > 0 Then
                            t2 = RS_Scheme.Fields("Scheme2").Value
                        Else
                            t2 = 0
                        End If

                        If RS_Scheme.Fields("scheme3").Value > 0 Then
                            T3 = RS_Scheme.Fields("Scheme3").Value
                        Else
                            T3 = 0
                        End If

                        If RS_Scheme.Fields("pnofrom").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(t2)
                        End If
                        If RS_Scheme.Fields("pnofrom1").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(T3)
                        End If


                        Dim F2 As Object
                        F2 = Myqty
                        If P_Fraction > 0 Then
                            Myqty = (Val(Myqty) / t1) * Val(P_Qty)
                            Myqty = Format(Val(Myqty), "########0.0")
                        Else
                            Dim TTQ As Object
                            TTQ = Val(P_Qty) / Val(t1)
                            TTQ = Fix(Val(TTQ))
                            Myqty = Val(Myqty) * Val(TTQ)
                        End If

                        If P_RTYPE = 1 Then
                            Sk_ProductScheme = Val(t1) & "+" & Val(F2)
                        Else
                            Sk_ProductScheme = Val(Myqty)
                        End If

                    End If
                    RS_Scheme.Close()
                End If

                '(5)-(6)-(7)--------------------------------------------------------------------------------
                If LTrim(RTrim(Sk_ProductScheme)) = "" Then
                    If P_Fraction > 0 Then
                        ' This is the last dated fallback: undated Pcode 0 rows, tried only when
                        ' every earlier stage left the result empty.
                        RS_Scheme.Open("Select * From scheme Where Pnoon = (" & Val(P_Pno) & ") And Pcode = (0) And [from] is Null And [To] is Null Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        ' Applies the integer-mode threshold filter to undated Pcode 0 rows.
                        RS_Scheme.Open("Select * From scheme Where Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") And Pcode = (0) And [from] is Null And [To] is Null Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If

                    Dim Co As Object = RS_Scheme.RecordCount
                    Dim t1 As Object
                    Dim t2 As Object
                    Dim T3 As Object

                    If Co > 0 Then

                        If RS_Scheme.Fields("scheme1").Value > 0 Then
                            t1 = RS_Scheme.Fields("Scheme1").Value
                        Else
                            t1 = 0
                        End If

                        If RS_Scheme.Fields("scheme2").Value > 0 Then
                            t2 = RS_Scheme.Fields("Scheme2").Value
                        Else
                            t2 = 0
                        End If

                        If RS_Scheme.Fields("scheme3").Value > 0 Then
                            T3 = RS_Scheme.Fields("Scheme3").Value
                        Else
                            T3 = 0
                        End If

                        If RS_Scheme.Fields("pnofrom").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(t2)
                        End If
                        If RS_Scheme.Fields("pnofrom1").Value = Val(P_Pno) Then
                            Myqty = Val(Myqty) + Val(T3)
                        End If

                        Dim F2 As Object
                        F2 = Myqty
                        If P_Fraction > 0 Then
                            Myqty = (Val(Myqty) / t1) * Val(P_Qty)
                            Myqty = Format(Val(Myqty), "########0.0")
                        Else
                            Dim TTQ As Object
                            TTQ = Val(P_Qty) / Val(t1)
                            TTQ = Fix(Val(TTQ))
                            Myqty = Val(Myqty) * Val(TTQ)
                        End If

                        If P_RTYPE = 1 Then
                            Sk_ProductScheme = Val(t1) & "+" & Val(F2)
                        Else
                            Sk_ProductScheme = Val(Myqty)
                        End If

                    End If
                    RS_Scheme.Close()
                End If
            Else
                'only number

                '(1)-(2)-(3)------------------------------------------------------------------------------
                If P_Fraction > 0 Then
                    ' Without a date, the Pcode 0 fallback is a single query across all of its
                    ' rows, ignoring date ranges.
                    RS_Scheme.Open("Select * From scheme Where Pnoon = (" & Val(P_Pno) & ") And Pcode = (0) Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    ' Applies the integer-mode threshold filter to all Pcode 0 rows.
                    RS_Scheme.Open("Select * From scheme Where Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") And Pcode = (0) Order By Scheme1 DESC", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                End If

                Dim Co As Object = RS_Scheme.RecordCount
                Dim t1 As Object
                Dim t2 As Object
                Dim T3 As Object

                If Co > 0 Then

                    If RS_Scheme.Fields("scheme1").Value > 0 Then
                        t1 = RS_Scheme.Fields("Scheme1").Value
                    Else
                        t1 = 0
                    End If

                    If RS_Scheme.Fields("scheme2").Value > 0 Then
                        t2 = RS_Scheme.Fields("Scheme2").Value
                    Else
                        t2 = 0
                    End If

                    If RS_Scheme.Fields("scheme3").Value > 0 Then
                        T3 = RS_Scheme.Fields("Scheme3").Value
                    Else
                        T3 = 0
                    End If

                    If RS_Scheme.Fields("pnofrom").Value = Val(P_Pno) Then
                        Myqty = Val(Myqty) + Val(t2)
                    End If
                    If RS_Scheme.Fields("pnofrom1").Value = Val(P_Pno) Then
                        Myqty = Val(Myqty) + Val(T3)
                    End If


                    Dim F2 As Object
                    F2 = Myqty
                    If P_Fraction > 0 Then
                        Myqty = (Val(Myqty) / t1) * Val(P_Qty)
                        Myqty = Format(Val(Myqty), "########0.0")
                    Else
                        Dim TTQ As Object
                        TTQ = Val(P_Qty) / Val(t1)
                        TTQ = Fix(Val(TTQ))
                        Myqty = Val(Myqty) * Val(TTQ)
                    End If

                    If P_RTYPE = 1 Then
                        Sk_ProductScheme = Val(t1) & "+" & Val(F2)
                    Else
                        Sk_ProductScheme = Val(Myqty)
                    End If

                End If
                ' Nothing follows this final stage. If it finds no row, the function returns the
                ' empty string it started with.
                RS_Scheme.Close()
            End If
        End If

    End Function

End Module
