' Prints to open file number 1 the dot-matrix text blocks of a sale printout, using table settings
' that the rest of the program has already loaded into `pms.Mytable900` and `pms.Mytable1000`.
' `MoneyPrintDosGeneral4444HalfPageHead` draws a column-heading band framed by dashed rules. It
' can repeat the band at a second horizontal offset when the `page2` option is set.
' `SaleAdjustmentPrint` and `ToutAdjustmentPrint` look up the credit notes, opening-balance
' credits and money receipts adjusted against one invoice. Each prints one condensed line per
' document. All three rely on `On Error Resume Next`, so a failing query or missing field skips
' that statement instead of stopping the printout.
Imports System.Data.OleDb
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports Microsoft.Vbe.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports pmsc
Imports PmsRmAppNet4V2.reportsA.saleAgrBookReports
Imports System.Management


Partial Module ModDos

    ''' <summary>
    ''' Returns the number of rows it counts: `Y` starts as an unassigned Object, so the three
    ''' increments yield 3. `Tabs` and `tval` are parallel arrays of column positions and heading
    ''' texts, read from index 1 upward.
    ''' </summary>
    Public Function MoneyPrintDosGeneral4444HalfPageHead(ByVal InP As String, ByRef Tabs() As Short, ByRef tval() As String) As Integer

        ' Any error, such as a missing field or a `Tabs` entry with no matching `tval` entry, is
        ' skipped, and printing carries on with the next statement.
        On Error Resume Next
        Dim NewTab As String
        Dim j, Mline, l2, l3, l4, TransAllLength, Pline As Object
        Dim SpaceLength As Integer
        Dim Tleft1, Head1, Head2, LHead1, LHead2, RHead1, RHead2 As String
        Dim Tleft2, Tright1, Tright2, Tright3, Tright4, Head3, Head4, X As String
        Dim Prefix, Suffix As Object
        Dim MN As Object


        Dim i, Y As Object

        Prefix = pms.Mytable1000.Fields("prefix").Value
        Suffix = pms.Mytable1000.Fields("suffix").Value


        ' `ESC ! 0` is the ESC/P print-mode command with all mode bits cleared, so the heading
        ' prints in the printer's default pitch.
        Print(1, TAB(1), Chr(27) + "!" + Chr(0))

        ' The rule is `prodlinesize` dashes long, so it spans the configured print width.
        Print(1, New String("-", pms.Mytable900.Fields("prodlinesize").Value))
        ' With `page2` on, a second copy is laid out side by side on the same sheet: its rule
        ' starts at column `page2posline`.
        If pms.Mytable900.Fields("page2").Value = True Then
            Pline = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(Pline), New String("-", pms.Mytable900.Fields("prodlinesize").Value))
        End If

        Y = Y + 1


        PrintStyle("")
        ' Index 0 of `Tabs` is never printed, and any position of zero or less drops that column
        ' from the heading.
        For j = 1 To UBound(Tabs)
            If Tabs(j) > 0 Then

                ' When `hline` is on, each heading is preceded by a vertical bar. The closing bar
                ' after the loop then completes a boxed row such as `|Item|Qty|`.
                If pms.Mytable900.Fields("hline").Value = False Then
                    Print(1, TAB(Tabs(j)), tval(j))
                Else
                    Print(1, TAB(Tabs(j)), "|" + tval(j))
                End If

            End If

        Next


        If pms.Mytable900.Fields("hline").Value = False Then

        Else
            Print(1, "|")
        End If

        If pms.Mytable900.Fields("page2").Value = True Then
            ' `page2pos` is added to every tab stop. For example, a heading at column 5 with
            ' `page2pos` 68 prints at column 73 in the second copy.
            MN = pms.Mytable900.Fields("page2pos").Value

            For j = 1 To UBound(Tabs)
                If Tabs(j) > 0 Then

                    If pms.Mytable900.Fields("hline").Value = False Then
                        Print(1, TAB(Tabs(j) + MN), tval(j))
                    Else
                        Print(1, TAB(Tabs(j) + MN), "|" + tval(j))
                    End If

                End If

            Next

            If pms.Mytable900.Fields("hline").Value = False Then

            Else
                Print(1, "|")
            End If

        End If
        Y = Y + 1
        Print(1, TAB(1), Chr(27) + "!" + Chr(0))
        Print(1, New String("-", pms.Mytable900.Fields("prodlinesize").Value))

        Mline = 34
        If pms.Mytable900.Fields("page2").Value = True Then
            Pline = pms.Mytable900.Fields("page2posline").Value
            Print(1, TAB(Pline), New String("-", pms.Mytable900.Fields("prodlinesize").Value))
        End If

        Y = Y + 1
        Return Y

    End Function
    ''' <summary>
    ''' Returns a single space and writes the adjustment lines as a side effect. `MyTempSale` must
    ''' be positioned on the sale whose `invno`, `adjustment` and `padjustment` fields are read.
    ''' </summary>
    Public Function SaleAdjustmentPrint(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim MyRs, Myrs1 As New ADODB.Recordset
        Dim t As Object
        Dim LineCount As Object
        Dim MN As Object
        LineCount = 0
        If MyTempSale.Fields("adjustment").Value <> 0 Then
            ' Apostrophes in the invoice number are doubled so the value stays inside the SQL
            ' string literal. Type 1 rows are the adjustments recorded against this sale.
            MyRs.Open("select adjustvalue.* from adjustvalue where fromno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 1", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If MyRs.RecordCount > 0 Then
                MyRs.MoveFirst()
                Do While MyRs.EOF = False

                    ' `totype` picks the source document: "CreditNote" rows read the credit table,
                    ' and every other value is looked up as an opening-balance entry.
                    If MyRs.Fields("totype").Value = "CreditNote" Then
                        If Myrs1.State = 1 Then Myrs1.Close()
                        Myrs1.Open("select * from credit where creditno='" & Replace(MyRs.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                        ' `Chr(15)` is the ESC/P condensed-print control, so each adjustment line
                        ' fits more characters.
                        Print(1, TAB(1), Chr(15))
                        LineCount = LineCount + 1
                        Print(1, "[#]C.Note No.:", Trim((MyRs.Fields("tono").Value)) + " " + "Dt.:" + Format(Myrs1.Fields("creditdate").Value, "DD/MM/YY") + " " + "Total:" + Format(Trim(Myrs1.Fields("gross").Value), "########0.00") + " " + _
                                                 "Adj.Amt.:" + Format(Trim(MyRs.Fields("amount").Value), "#######0.00"))

                    Else
                        If Myrs1.State = 1 Then Myrs1.Close()
                        Myrs1.Open("select * from openingbalance where no1='" & Replace(MyRs.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                        MN = 0
                        MN = Myrs1.RecordCount
                        ' An opening-balance line is printed only when the referenced entry
                        ' exists. Credit-note lines are printed without that check.
                        If MN > 0 Then
                            LineCount = LineCount + 1
                            Print(1, TAB(1), Chr(15))
                            Print(1, "[#]Op.C/N No.:", Trim((MyRs.Fields("tono").Value)) + " " + "Dt.:" + Format(Myrs1.Fields("date").Value, "DD/MM/YY") + " " + "Total:" + Format(Trim(Myrs1.Fields("cramount").Value), "########0.00") + " " + _
                                               "Adj.Amt.:" + Format(Trim(MyRs.Fields("amount").Value), "#######0.00"))

                        End If
                    End If
                    MyRs.MoveNext()
                Loop

            End If
        End If


        ' `padjustment` covers advance receipts, stored as type 11 adjustment rows.
        If MyTempSale.Fields("padjustment").Value <> 0 Then

            ' The first recordset is reused, so it must be closed before reopening it.
            If MyRs.State = 1 Then MyRs.Close()
            MyRs.Open("select adjustvalue.* from adjustvalue where fromno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 11", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If MyRs.RecordCount > 0 Then
                MyRs.MoveFirst()
                Do While MyRs.EOF = False
                    If Myrs1.State = 1 Then Myrs1.Close()

                    ' Only receipt detail rows whose party code equals the configured `advance`
                    ' code match. A receipt with several such rows prints one line per row, each
                    ' showing the same adjusted amount.
                    Myrs1.Open("select moneydetail.* from moneydetail where mno ='" & Replace(LTrim(RTrim(MyRs.Fields("tono").Value)), "'", "''") & "' and pcode =" & LTrim(RTrim(Str(pms.Mytable900.Fields("advance").Value))), pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                    If Myrs1.RecordCount > 0 Then
                        Myrs1.MoveFirst()
                        Do While Myrs1.EOF = False
                            Print(1, TAB(1), Chr(15))
                            LineCount = LineCount + 1
                            Print(1, TAB(1), "[#] M.Receipt No.:" & (MyRs.Fields("tono").Value) & "  " & "Dt.:" & Format(Myrs1.Fields("mdate").Value, "DD/MM/YY") & "  " & "Total :" & Format(Myrs1.Fields("cramount").Value, "########0.00") & "  " & "Adj. Amount :" & Format(MyRs.Fields("amount").Value, "#######0.00"))
                            Myrs1.MoveNext()

                        Loop

                    End If
                    MyRs.MoveNext()

                Loop

            End If

        End If


        Return " "

    End Function


    ''' <summary>
    ''' Mirrors `SaleAdjustmentPrint` for adjustment types 31 and 32 and also returns a single
    ''' space.
    ''' </summary>
    Public Function ToutAdjustmentPrint(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim MyRs, Myrs1 As New ADODB.Recordset
        Dim Bmc As Object
        Dim t As Object
        Dim LineCount As Object
        LineCount = 0
        If MyTempSale.Fields("adjustment").Value <> 0 Then
            MyRs.Open("select adjustvalue.* from adjustvalue where fromno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 31", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' No loop or row-count check is used here, so only the first type 31 row is printed.
            ' If none exists, the field reads fail and their statements are skipped.
            If MyRs.Fields("totype").Value = "CreditNote" Then
                If Myrs1.State = 1 Then Myrs1.Close()
                Myrs1.Open("select * from credit where creditno='" & Replace(MyRs.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                LineCount = LineCount + 1
                Print(1, TAB(1), Chr(15))
                Print(1, "[#]C.Note No.:", Trim((MyRs.Fields("tono").Value)) + " " + "Dt.:" + Format(Myrs1.Fields("creditdate").Value, "DD/MM/YY") + " " + "Total:" + Format(Trim(Myrs1.Fields("gross").Value), "########0.00") + " " + _
                                         "Adj.Amt.:" + Format(Trim(MyRs.Fields("amount").Value), "#######0.00"))
            Else
                If Myrs1.State = 1 Then Myrs1.Close()
                ' Unlike the sale version, this branch prints the opening-balance line even when
                ' no matching entry is found.
                Myrs1.Open("select date,cramount from openingbalance where no1='" & Replace(MyRs.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                LineCount = LineCount + 1
                Print(1, TAB(1), Chr(15))
                Print(1, "[#]Op.C/N No.:" + Trim((MyRs.Fields("tono").Value)) + " " + "Dt.:" + Format(Myrs1.Fields("date").Value, "DD/MM/YY") + " " + "Total:" + Format(Trim(Myrs1.Fields("cramount").Value), "########0.00") + " " + _
                                  "Adj.Amt.:" + Format(Trim(MyRs.Fields("amount").Value), "#######0.00"))
            End If
        End If


        If MyTempSale.Fields("padjustment").Value <> 0 Then
            If MyRs.State = 1 Then MyRs.Close()
            ' Type 32 rows are handled like the sale's type 11 advance receipts, printing one line
            ' per matching money detail row.
            MyRs.Open("select adjustvalue.* from adjustvalue where fromno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 32", pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If MyRs.RecordCount > 0 Then
                MyRs.MoveFirst()
                Do While MyRs.EOF = False
                    If Myrs1.State = 1 Then Myrs1.Close()

                    Myrs1.Open("select moneydetail.* from moneydetail where mno ='" & Replace(LTrim(RTrim(MyRs.Fields("tono").Value)), "'", "''") & "' and pcode =" & LTrim(RTrim(Str(Bmc))), pms.G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                    If Myrs1.RecordCount > 0 Then
                        Myrs1.MoveFirst()
                        Do While Myrs1.EOF = False
                            Print(1, TAB(1), Chr(15))
                            LineCount = LineCount + 1
                            Print(1, TAB(1), "[#] M.Receipt No.:" & (MyRs.Fields("tono").Value) & "  " & "Dt.:" & Format(Myrs1.Fields("mdate").Value, "DD/MM/YY") & "  " & "Total :" & Format(Myrs1.Fields("cramount").Value, "########0.00") & "  " & "Adj. Amount :" & Format(MyRs.Fields("amount").Value, "#######0.00"))
                            Myrs1.MoveNext()

                        Loop

                    End If
                    MyRs.MoveNext()

                Loop

            End If
        End If


        Return " "

    End Function


End Module
